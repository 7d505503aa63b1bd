''' <summary>Start and Setup > User Information, through My.MyApplication.Main as the program starts.</summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithTheSettings()
        ' The port given to Start shows in brackets in the menu text, and the window title is
        ' trimmed before it is compared.
        Using program = Start(port:="COM4")
            Dim form = Window(program)
            Assert.Equal(Part.Title, program.Get(Function() form.Text.Trim()))
            Assert.Equal("Acme Fiber", program.Get(Function() form.MainDisplay1.lblCompany.Text))
            Assert.Equal("555-0100", program.Get(Function() form.MainDisplay1.lblPhone.Text))
            Assert.Equal("Dana Tester", program.Get(Function() form.MainDisplay1.txtTestedBy.Text))
            Assert.Equal("Select COM PORT (COM4)", program.Get(Function() form.SelectCOMPORTToolStripMenuItem.Text))
        End Using
    End Sub

    ''' <summary>Setup > User Information: fills the boxes, presses OK or Cancel, waits for the menu's handler.</summary>
    Private Shared Sub EditUserInformation(program As ProgramDriver, shown As String, company As String, press As Func(Of frmUserInfo, Button), Optional phone As String = "555-0199", Optional user As String = "Kim Splicer")
        ' The click is started with Press and finished later, because the dialog it opens has to
        ' be filled and closed in between.
        Dim click = program.Press(AddressOf Window(program).UserInformationToolStripMenuItem.PerformClick)
        Dim dialog = program.Dialog(Of frmUserInfo)()
        ' The dialog opens showing the company name already stored, which callers pass as shown.
        Assert.Equal(shown, program.Get(Function() dialog.txtCompanyName.Text))
        program.Run(Sub()
                        dialog.txtCompanyName.Text = company
                        dialog.txtCompanyPhone.Text = phone
                        dialog.txtUserName.Text = user
                        press(dialog).PerformClick()
                    End Sub)
        program.Finish(click)
    End Sub

    <Fact>
    Public Sub UserInformationStoresWhatWasTypedAndCancelStoresNothing()
        Using program = Start()
            Dim display = Window(program).MainDisplay1
            ' OK, with the default phone and user, must store all three values and show them on
            ' the display at once.
            EditUserInformation(program, "Acme Fiber", "Bright Lines Ltd", Function(dialog) dialog.btnOK)
            Assert.Equal("Bright Lines Ltd", program.Get(Function() display.lblCompany.Text))
            Assert.Equal("555-0199", program.Get(Function() display.lblPhone.Text))
            Assert.Equal("Kim Splicer", program.Get(Function() display.txtTestedBy.Text))

            ' The dialog must open with the name just stored; after Cancel the settings still hold
            ' it and the user from the first edit, and the label is unchanged.
            EditUserInformation(program, "Bright Lines Ltd", "Not Kept", Function(dialog) dialog.btnCancel, "000", "Nobody")
            Assert.Equal("Bright Lines Ltd", program.Get(Function() FENNEVEX.My.MySettings.Default.companyName))
            Assert.Equal("Kim Splicer", program.Get(Function() FENNEVEX.My.MySettings.Default.userName))
            Assert.Equal("Bright Lines Ltd", program.Get(Function() display.lblCompany.Text))
        End Using
    End Sub
End Class
