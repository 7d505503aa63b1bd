Imports System.IO

''' <summary>
''' The File menu of this program: the manual pass/fail of dBm readings in a saved file, and the
''' save prompts of Exit and of closing the window.
''' </summary>
Public Class FileTests

    <Fact>
    Public Sub TheManualPassFailOfADbmReadingIsSavedAndOpenedAgain()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            program.Run(Sub()
                            display.cboReadingNumber.SelectedItem = 3
                            ' Reading 3 is in dBm, as the check below confirms; its pass/fail is
                            ' set by hand, pressing the button first and then choosing in the box.
                            display.btnPassFail.PerformClick()
                            display.cboPassFail.SelectedItem = "PASS"
                        End Sub)
            SaveAndOpenAgain(program)
            ' Reading 3 is selected again after opening so the labels read belong to it.
            program.Run(Sub() display.cboReadingNumber.SelectedItem = 3)
            Assert.Equal("3|dBm|PASS", program.Get(Function() display.lblReadingID.Text & "|" & display.lblUnit.Text & "|" & display.lblPassFail.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExitAndClosingTheWindowAskToSaveDownloadedReadings()
        Dim file = NewFile()
        Using meter As New MeterStandIn()
            Using program = StartWithReadings()
                Dim form = Window(program)
                ' Press leaves Exit running while its save question is answered and a file chosen;
                ' the answer's text must begin with the data warning.
                program.Press(AddressOf form.ExitToolStripMenuItem.PerformClick)
                Assert.StartsWith("There is data in the text screen.", program.AnswerMessage())
                program.ChooseFile(form.SaveFileDialog1, file)
                ' Saved, Exit closes the window without asking again.
                ProgramDriver.WaitFor(Function() If(form.IsDisposed, form, Nothing), "the window to close")
            End Using
            ' Checked after the program is disposed: the readings follow :START, reading 1 first,
            ' in ^-separated fields.
            Assert.Contains(":START" & vbCrLf & "1^-2.35^dB^", IO.File.ReadAllText(file))

            ' The file is deleted so that the second check proves closing the window wrote it
            ' again, not the earlier Exit.
            IO.File.Delete(file)
            Using program = StartWithReadings()
                Dim form = Window(program)
                ' Closing the form directly must raise the same question as Exit.
                program.Press(AddressOf form.Close)
                Assert.StartsWith("There is data in the text screen.", program.AnswerMessage())
                program.ChooseFile(form.SaveFileDialog1, file)
                ProgramDriver.WaitFor(Function() If(form.IsDisposed, form, Nothing), "the window to close")
            End Using
        End Using
        Assert.Contains(":START" & vbCrLf & "1^-2.35^dB^", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub AFileSavedWithEveryReadingDeletedOpensEmpty()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            program.Run(Sub()
                            For reading = 1 To 6
                                display.cboReadingNumber.SelectedItem = reading
                                ' Each of the six readings is selected by its ID and deleted in
                                ' turn, leaving none.
                                display.btnDelete.PerformClick()
                            Next
                        End Sub)
            SaveAndOpenAgain(program)
            ' The file still opens, with a count of 0 of 0 and the meter model it kept.
            Assert.Equal("0 of 0|SYRINEX OM210", program.Get(Function() display.lblReadingCount.Text & "|" & display.lblMeterModel.Text))
        End Using
    End Sub

End Class
