Imports System.IO

''' <summary>
''' The File menu of this program: Save File back to the opened file, and the save prompts of Open,
''' Exit and closing the window.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' Save As followed by Open File gives the program a current file, so the later Save File click
    ''' has a path to write back to without a dialog.
    ''' </summary>
    <Fact>
    Public Sub SaveFileWritesBackToTheOpenedFileAndClosingAsksForLaterEdits()
        Dim file = NewFile()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim form = Window(program)
            ChooseFrom(program, form.mnuSaveAs, form.SaveFileDialog1, file)
            ChooseFrom(program, form.mnuOpenFile, form.OpenFileDialog1, file)
            Dim display = form.MainDisplay1
            program.Run(Sub()
                            display.txtJobID.Text = "JOB77"
                            display.btnApplyParameters.PerformClick()
                        End Sub)
            ' Run waits for the click to return, so a save dialog opening here would make it time
            ' out after Patience; the caret-delimited "^JOB77^" matches how saved fields are
            ' separated, as in Part.SavedReadingOne.
            program.Run(AddressOf form.mnuSaveFile.PerformClick)
            Assert.Contains("^JOB77^", IO.File.ReadAllText(file))

            ' An edit after the save is asked about, and saved to the opened file.
            program.Run(Sub()
                            display.txtUserFiberID.Text = "F-99"
                            display.btnApplyParameters.PerformClick()
                        End Sub)
            ' Press, not Run, because closing with unsaved edits opens a modal question that Run
            ' would wait on until it timed out.
            program.Press(AddressOf form.Close)
            Assert.Equal("Changes have Not been Saved! Would you like to Save?", program.AnswerMessage(DialogResult.Yes))
            ' WaitFor stops only on a result that is not Nothing, so the form itself is returned
            ' once it is disposed.
            ProgramDriver.WaitFor(Function() If(form.IsDisposed, form, Nothing), "the window to close")
        End Using
        ' The file is read after End Using, once the program has closed, so the save made on the
        ' way out is on disk.
        Assert.Contains("^F-99^", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveDownloadedReadingsThroughSaveAs()
        Dim file = NewFile()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim form = Window(program)
            ' A download after a save brings readings that are not saved yet.
            ChooseFrom(program, form.mnuSaveAs, form.SaveFileDialog1, NewFile())
            Assert.Equal("Database has been successfully downloaded", Download(program))
            program.Press(AddressOf form.mnuExit.PerformClick)
            Assert.Equal("Changes have Not been Saved! Would you like to Save?", program.AnswerMessage(DialogResult.Yes))
            program.ChooseFile(form.SaveFileDialog1, file)
            ProgramDriver.WaitFor(Function() If(form.IsDisposed, form, Nothing), "the window to close")
        End Using
        Assert.Contains(":START" & vbCrLf & "1^-2.35^dB^", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub OpenAsksToSaveDownloadedReadingsFirst()
        Dim file = NewFile()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim form = Window(program)
            ' The click stays pending through the question and both file dialogs, and Finish
            ' collects it only after they are answered.
            Dim click = program.Press(AddressOf form.mnuOpenFile.PerformClick)
            Assert.StartsWith("Database has Not been Saved! Would you like to Save?", program.AnswerMessage(DialogResult.Yes))
            program.ChooseFile(form.SaveFileDialog1, file)
            ' The file just saved is opened at once, so "1 of 6" and the model shown prove the
            ' save wrote all six readings and the meter model.
            program.ChooseFile(form.OpenFileDialog1, file)
            program.Finish(click)
            Assert.Equal("1 of 6|SYRINEX OM210", program.Get(Function() form.MainDisplay1.lblReadingCount.Text & "|" & form.MainDisplay1.lblMeterModel.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SaveFileWithNothingLoadedAsksNothing()
        ' Nothing is downloaded or opened here; Run would time out if Save File showed any dialog,
        ' so returning at all is the check.
        Using program = Start()
            program.Run(AddressOf Window(program).mnuSaveFile.PerformClick)
        End Using
    End Sub
End Class
