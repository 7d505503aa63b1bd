''' <summary>The mistakes the File menu checks for, in both programs: a message or nothing written, no crash.</summary>
Public Class FileRuleTests

    <Fact>
    Public Sub SavingWithNothingLoadedWritesNothing()
        Dim file = NewFile()
        Using program = Start()
            Dim form = Window(program)
            ChooseFrom(program, Part.SaveAsItem(form), form.SaveFileDialog1, file)
        End Using
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub OpeningAFileWithABlankLineReportsAFileLoadError()
        Dim file = NewFile()
        IO.File.WriteAllText(file, ":LOAD" & vbCrLf & "SYRINEX OM210" & vbCrLf & "DEC 15, 2023" & vbCrLf & "Dana Tester" & vbCrLf & ":START" & vbCrLf & vbCrLf & ":END")
        Using program = Start()
            Dim form = Window(program)
            Dim click = program.Press(AddressOf Part.OpenItem(form).PerformClick)
            program.ChooseFile(form.OpenFileDialog1, file)
            program.AnswerMessage()
            Assert.Equal("File Load Error", program.LastCaption)
            program.Finish(click)
            Assert.False(program.Get(Function() form.btnPrintReading.Enabled))
        End Using
    End Sub
End Class
