Imports System.IO

''' <summary>
''' The File menu of this program: Save File (which asks for a name), Open File, and the save
''' prompts of Exit and of closing the window.
''' </summary>
Public Class FileTests

    <Fact>
    Public Sub SaveFileThenOpenGivesBackWhatWasSavedWithoutTheDeletedReading()
        Dim file = NewFile()
        Using meter As New MeterStandIn(), program = StartConnected()
            Download(program)
            Dim form = Window(program)
            Dim display = form.MainDisplay1
            ' Reading 1 gets its fiber parameters, reading 2 is deleted, reading 3 (dBm) a manual PASS.
            EditReadingOneAndDeleteTwo(program)
            program.Run(Sub()
                            display.btnNext.PerformClick()
                            display.btnPassFail.PerformClick()
                            display.cboPassFail.SelectedItem = "PASS"
                        End Sub)
            ChooseFrom(program, form.SaveFileToolStripMenuItem, form.SaveFileDialog1, file)
            Assert.Contains("1^-2.35^dB^1310^09:12^DEC.05.23^2^1^2000^^SM - Outdoor^F-17^JOB42^PASS^N/A^2.8 dB^0.45 dB^True^" & vbCrLf, IO.File.ReadAllText(file))

            ChooseFrom(program, form.OpenFileToolStripMenuItem, form.OpenFileDialog1, file)
            Assert.Equal("1 of 5|1|SM - Outdoor|F-17|JOB42|2.8 dB|0.45 dB|PASS",
                         program.Get(Function() String.Join("|", display.lblReadingCount.Text, display.lblReadingID.Text, display.txtFiberType.Text, display.txtUserFiberID.Text, display.txtJobID.Text, display.lblAllowableLoss.Text, display.lblOverhead.Text, display.lblPassFail.Text)))
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.Equal("3|PASS", program.Get(Function() display.lblReadingID.Text & "|" & display.lblPassFail.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExitAndClosingTheWindowAskToSaveDownloadedReadings()
        Dim file = NewFile()
        Using meter As New MeterStandIn(), program = StartConnected()
            Download(program)
            Dim form = Window(program)
            Dim click = program.Press(AddressOf form.PleaseWorkToolStripMenuItem.PerformClick)
            Assert.StartsWith("There is data in the text screen.", program.AnswerMessage())
            program.ChooseFile(form.SaveFileDialog1, file)
            program.Finish(click)
            Assert.Contains(":START" & vbCrLf & "1^-2.35^dB^", IO.File.ReadAllText(file))

            IO.File.Delete(file)
            program.Press(AddressOf form.Close)
            Assert.StartsWith("There is data in the text screen.", program.AnswerMessage())
            program.ChooseFile(form.SaveFileDialog1, file)
            ProgramDriver.WaitFor(Function() If(form.IsDisposed, form, Nothing), "the window to close")
        End Using
        Assert.Contains(":START" & vbCrLf & "1^-2.35^dB^", IO.File.ReadAllText(file))
    End Sub

End Class
