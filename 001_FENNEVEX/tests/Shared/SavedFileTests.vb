''' <summary>
''' Saved reading files in both programs: what is saved comes back when the file is opened, and the
''' mistakes the File menu checks for give a message or write nothing.
''' </summary>
Public Class SavedFileTests

    <Fact>
    Public Sub SavingThenOpeningGivesBackWhatWasSavedWithoutTheDeletedReading()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim display = Window(program).MainDisplay1
            ' EditReadingOneAndDeleteTwo sets the values SavedReadingOne holds for the saved text
            ' and that the labels below expect after reopening.
            EditReadingOneAndDeleteTwo(program)
            Assert.Contains(Part.SavedReadingOne, IO.File.ReadAllText(SaveAndOpenAgain(program)))
            Assert.Equal("1 of 5|1|SM - Outdoor|F-17|JOB42|2.8 dB|0.45 dB|PASS",
                         program.Get(Function() String.Join("|", display.lblReadingCount.Text, display.lblReadingID.Text, display.txtFiberType.Text, display.txtUserFiberID.Text, display.txtJobID.Text, display.lblAllowableLoss.Text, display.lblOverhead.Text, display.lblPassFail.Text)))
            ' The count of 5 and Next going from reading 1 straight to 3 show the deleted reading
            ' 2 was neither saved nor restored.
            program.Run(AddressOf display.btnNext.PerformClick)
            Assert.Equal("3", program.Get(Function() display.lblReadingID.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SavingWithNothingLoadedWritesNothing()
        Dim file = NewFile()
        Using program = Start()
            Dim form = Window(program)
            ChooseFrom(program, Part.SaveAsItem(form), form.SaveFileDialog1, file)
        End Using
        ' The assertion proves something only if the path from NewFile does not exist before the
        ' save is tried.
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub OpeningAFileWithABlankLineOrNoLoadLineReportsAFileLoadError()
        Using program = Start()
            Dim form = Window(program)
            ' One file has a blank line between :START and :END; the other has no :LOAD line at
            ' all.
            For Each content In {":LOAD" & vbCrLf & "SYRINEX OM210" & vbCrLf & "DEC 15, 2023" & vbCrLf & "Dana Tester" & vbCrLf & ":START" & vbCrLf & vbCrLf & ":END",
                                 "SYRINEX OM210" & vbCrLf & "DEC 15, 2023"}
                Dim file = NewFile()
                IO.File.WriteAllText(file, content)
                ' Press leaves the click running while the open dialog and the message are
                ' answered; after Finish the print button must still be disabled, so nothing was
                ' loaded.
                Dim click = program.Press(AddressOf Part.OpenItem(form).PerformClick)
                program.ChooseFile(form.OpenFileDialog1, file)
                program.AnswerMessage()
                Assert.Equal("File Load Error", program.LastCaption)
                program.Finish(click)
                Assert.False(program.Get(Function() form.btnPrintReading.Enabled))
            Next
        End Using
    End Sub
End Class
