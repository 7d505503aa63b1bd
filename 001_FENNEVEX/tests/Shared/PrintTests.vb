Imports System.IO
Imports System.Reflection

''' <summary>
''' Print Report and Print Preview of the shown reading. The printer is CUPS with the cups-pdf queue
''' as default, which writes each job as a PDF into ~/PDF.
''' </summary>
Public Class PrintTests

    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Private Shared Function PdfText(file As String) As String
        ' With -layout, pdftotext keeps each label and its value on one line separated by spaces,
        ' which the \s+ patterns below rely on; the trailing "-" sends the text to standard
        ' output.
        Dim reader = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = reader.StandardOutput.ReadToEnd()
        ' The output is read to the end before waiting, so a full pipe cannot stall the pdftotext
        ' process.
        reader.WaitForExit()
        Return text
    End Function

    <Fact>
    Public Sub PrintReportPrintsOnePageOfTheShownReading()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim form = Window(program)
            program.Run(Sub()
                            form.MainDisplay1.btnFiberType.PerformClick()
                            form.MainDisplay1.cboFiberType.SelectedItem = "SM - Outdoor"
                            form.MainDisplay1.btnApplyParameters.PerformClick()
                        End Sub)
            ' The folder is created if missing, so GetFiles does not throw before cups-pdf has
            ' written its first job.
            Directory.CreateDirectory(PdfFolder)
            Dim before = Directory.GetFiles(PdfFolder)
            program.Run(AddressOf form.btnPrintReading.PerformClick)
            ' cups-pdf writes the file when the job has gone through the queue.
            Dim pdf = ProgramDriver.WaitFor(Function() Directory.GetFiles(PdfFolder, "*.pdf").Except(before).FirstOrDefault(Function(f) PdfText(f).Contains("Pass/Fail")), "printed PDF", 60000)
            Dim text = PdfText(pdf)
            Assert.Contains("Cable Plant Reporter", text)
            Assert.Matches("Company Name:\s+Acme Fiber", text)
            Assert.Matches("Reading ID:\s+1", text)
            Assert.Matches("Allowable Loss:\s+2.8 dB", text)
            Assert.Matches("Pass/Fail:\s+PASS", text)
            ' pdftotext ends each page with a form feed (ChrW(12)), so one page gives two parts
            ' after Split, and 2 − 1 = 1.
            Assert.Equal(1, text.Split(ChrW(12)).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsTheReportPage()
        Using meter As New MeterStandIn(), program = StartWithReadings()
            Dim form = Window(program)
            ' Press, because the preview dialog is modal and the click returns only after it
            ' closes.
            Dim click = program.Press(AddressOf form.btnPreview.PerformClick)
            ' The type filter skips the printing box that appears before the preview.
            Dim preview = program.Dialog(Of PrintPreviewDialog)()
            ' The private page_infos field of Mono's PrintPreviewControl is Nothing until the
            ' pages are generated, so WaitFor polls it.
            Dim pages = ProgramDriver.WaitFor(Function() DirectCast(GetType(PrintPreviewControl).GetField("page_infos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview.PrintPreviewControl), Array), "preview page")
            Assert.Equal(1, pages.Length)
            program.Close(preview, DialogResult.Cancel)
            program.Finish(click)
        End Using
    End Sub
End Class
