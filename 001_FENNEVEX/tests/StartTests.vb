Imports FENNEVEX

''' <summary>Start and User Information, through My.MyApplication.Main as the program starts.</summary>
Public Class StartTests

    Private Shared Function Start(Optional company As String = "Acme Fiber", Optional phone As String = "555-0100", Optional user As String = "Dana Tester") As ProgramDriver
        Return New ProgramDriver(AddressOf FENNEVEX.My.MyApplication.Main,
                                 Sub()
                                     FENNEVEX.My.MySettings.Default.companyName = company
                                     FENNEVEX.My.MySettings.Default.companyPhone = phone
                                     FENNEVEX.My.MySettings.Default.userName = user
                                 End Sub)
    End Function

    <Fact>
    Public Sub MainWindowShowsTheSettings()
        Using program = Start()
            Dim form = DirectCast(program.Main, frmMain)
            Assert.Equal("SYRINEX Reporter v7.12", program.Get(Function() form.Text.Trim()))
            Assert.Equal("Acme Fiber", program.Get(Function() form.MainDisplay1.lblCompany.Text))
            Assert.Equal("555-0100", program.Get(Function() form.MainDisplay1.lblPhone.Text))
            Assert.Equal("Dana Tester", program.Get(Function() form.MainDisplay1.txtTestedBy.Text))
        End Using
    End Sub

    <Fact>
    Public Sub UserInformationStoresWhatWasTypedAndTheMainWindowShowsIt()
        Using program = Start()
            Dim form = DirectCast(program.Main, frmMain)
            program.Press(AddressOf form.UserInformationToolStripMenuItem.PerformClick)
            Dim dialog = DirectCast(program.Dialog(), frmUserInfo)
            Assert.Equal("Acme Fiber", program.Get(Function() dialog.txtCompanyName.Text))
            dialog.Invoke(Sub()
                              dialog.txtCompanyName.Text = "Bright Lines Ltd"
                              dialog.txtCompanyPhone.Text = "555-0199"
                              dialog.txtUserName.Text = "Kim Splicer"
                              dialog.btnOK.PerformClick()
                          End Sub)
            ProgramDriver.WaitFor(Function() If(dialog.Visible, Nothing, dialog), "closing of User Information")
            Assert.Equal("Bright Lines Ltd", program.Get(Function() form.MainDisplay1.lblCompany.Text))
            Assert.Equal("555-0199", program.Get(Function() form.MainDisplay1.lblPhone.Text))
            Assert.Equal("Kim Splicer", program.Get(Function() form.MainDisplay1.txtTestedBy.Text))
            Assert.Equal("Kim Splicer", program.Get(Function() FENNEVEX.My.MySettings.Default.userName))

            program.Press(AddressOf form.UserInformationToolStripMenuItem.PerformClick)
            dialog = DirectCast(program.Dialog(), frmUserInfo)
            Assert.Equal("Bright Lines Ltd", program.Get(Function() dialog.txtCompanyName.Text))
            dialog.Invoke(Sub()
                              dialog.txtCompanyName.Text = "Not Kept"
                              dialog.btnCancel.PerformClick()
                          End Sub)
            ProgramDriver.WaitFor(Function() If(dialog.Visible, Nothing, dialog), "closing of User Information")
            Assert.Equal("Bright Lines Ltd", program.Get(Function() FENNEVEX.My.MySettings.Default.companyName))
            Assert.Equal("Bright Lines Ltd", program.Get(Function() form.MainDisplay1.lblCompany.Text))
        End Using
    End Sub
End Class
