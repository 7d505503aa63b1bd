' The form drives a meter on a serial port and the report built from its readings. The COM menu
' items and the port search store a port name, probe it by sending '!' and waiting for '$', and
' set blnConnected, which gates the status, download and calibration commands. Each meter exchange
' closes SerialPortmeterread, sets PortName to COMPORTname, reopens it, writes a one-character
' command, polls BytesToRead against TickCount for a set reply length, and then closes the port.
' The database download runs on bgWorker and leaves its text in strMeterData. The completion
' handler checks the line count between START and END before passing the text to MainDisplay1. The
' save, exit, close and print paths all read from MainDisplay1, and blnDataDownload with its
' change flag decides whether closing offers a save.
Imports System.Drawing.Printing
Public Class Form1

    ''' <summary>
    ''' Port name used by every meter exchange. It is set from My.Settings at load, by the COM menu
    ''' items, or by Setserialport's search.
    ''' </summary>
    Private COMPORTname As String
    ''' <summary>
    ''' Set by CheckIfMeterIsConnected and Setserialport. It is checked before the status, download
    ''' and calibration commands run, and stays False from startup until one of them succeeds.
    ''' </summary>
    Private blnConnected As Boolean
    ''' <summary>
    ''' True only after a download completion has loaded data into MainDisplay1. Together with
    ''' getChangesMade it makes Exit and FormClosing offer a save.
    ''' </summary>
    Private blnDataDownload As Boolean = False

    ''' <summary>
    ''' Reading count the meter reported before the download. The completion handler compares it
    ''' with verifyDownload's count.
    ''' </summary>
    Private intDownloadCount As Integer
    ''' <summary>
    ''' Raw download text passed from the worker thread to the completion handler, which clears it
    ''' after every completion.
    ''' </summary>
    Private strMeterData As String
    ' <SaveFile Function : Calls the SaveReading Function and saves a file returned from the function.
    ' Called from the FILE menu >SAVE FILE
    Private Sub SaveFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFileToolStripMenuItem.Click
        Dim saveReadingString As String = ""

        Dim strOuput As String = ""
        'Start by calling the Save Reading Function in the Main Display and set FileName
        SaveFileDialog1.FileName = MainDisplay1.getJobID
        ' Any result except Cancel goes ahead. The readings are fetched from MainDisplay1 only
        ' after the dialog is confirmed.
        If (SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel) Then
            saveReadingString = MainDisplay1.saveReadings
            'Check for output from Main Display Save Reading Function
            If saveReadingString <> "EMPTY" Then
                strOuput = SaveFileDialog1.FileName
                ' WriteAllText with append False replaces any existing file. A write failure is
                ' shown, and the method ends with nothing saved.
                If SaveFileDialog1.FileName <> "" Then
                    Try
                        My.Computer.FileSystem.WriteAllText(strOuput, saveReadingString, False)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Save Error")
                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes RichTextBox1's text to a file picked in its own dialog. The filter offers .rtf names,
    ''' but the PlainText stream type keeps the content unformatted.
    ''' </summary>
    Sub SaveMyFile()
        Dim saveFileDialog1 As New SaveFileDialog

        saveFileDialog1.DefaultExt = "*.rtf"

        saveFileDialog1.Filter =
         "RTF Files|*.rtf"

        ' And, unlike AndAlso, evaluates both sides. The dialog runs first and then the name
        ' length is tested, so an OK with an empty name writes nothing.
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK _
        And saveFileDialog1.FileName.Length > 0 Then
            RichTextBox1.SaveFile(saveFileDialog1.FileName, _
            RichTextBoxStreamType.PlainText)
        End If

    End Sub
    ''' <summary>
    ''' Loads a saved readings file into MainDisplay1 and ties the preview and print buttons to the
    ''' outcome: they are enabled on success and disabled if loading throws.
    ''' </summary>
    Private Sub OpenFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileToolStripMenuItem.Click

        If (OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel) Then
            Try
                MainDisplay1.loadSavedFiberReadings(OpenFileDialog1.FileName)
                btnPreview.Enabled = True
                btnPrintReading.Enabled = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Load Error")
                btnPreview.Enabled = False
                btnPrintReading.Enabled = False

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Mirrors SaveMyFile: it loads the chosen file into RichTextBox1 as plain text under the same
    ''' .rtf filter.
    ''' </summary>
    Sub LoadMyFile()

        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.DefaultExt = "*.rtf"

        openFileDialog1.Filter = _
         "RTF Files|*.rtf"

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK _
        And openFileDialog1.FileName.Length > 0 Then
            RichTextBox1.LoadFile(openFileDialog1.FileName, _
            RichTextBoxStreamType.PlainText)
        End If

    End Sub

    ''' <summary>
    ''' Previews PrintDocument1, whose PrintPage handler pdoc_PrintPage pages through RichTextBox1's
    ''' text.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Specify the document that will be previewed.
            PrintPreviewDialog1.Document = PrintDocument1

            ' Display the dialog box; the PrintPage event will be raised
            ' by the Document when the dialog box is displayed.
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            ' Any exception while building the preview is shown as this printer message, whatever
            ' its actual cause.
            MsgBox("An error occurred while trying to load the document for Print Preview. Make sure you currently have access to a printer. A printer must be connected and accessible for Print Preview to work.", _
            MsgBoxStyle.OkOnly, _
            Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Sends PrintDocument1 to the printer chosen in PrintDialog1. Print raises pdoc_PrintPage once
    ''' per page until HasMorePages is False.
    ''' </summary>
    Private Sub PrintDialogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Note: Printing in Windows is preformed via a PrintDocument component in the Drawing.Printing namespace.  
        'Please see http://www.microsoft.com/net for an example of Windows.Forms printing

        ' Specify the document that will be printed.
        PrintDialog1.Document = PrintDocument1

        ' Display the dialog box; the PrintPage event will be raised
        ' by the Document when you call Print
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Edits PrintDocument1's default page settings. pdoc_PrintPage reads paper size, margins and
    ''' landscape from them, so changes here resize its text area. Documents from
    ''' PreparePrintDocument carry their own settings and are not affected.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With PageSetupDialog1
            ' Specify the document that will be setup.
            .Document = PrintDocument1

            ' Transfer current PageSettings to the dialog box.
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        ' Set the PageSetupDialog's PageSettings with the new page settings.

        If PageSetupDialog1.ShowDialog = DialogResult.OK Then
            ' On OK the dialog's settings become the document defaults used by the next preview or
            ' print of PrintDocument1.
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If
    End Sub


    ''' <summary>
    ''' Offers a save and then closes. When there is changed or downloaded data, a confirmed save
    ''' detaches Form1_FormClosing before Close, so the prompt is not shown twice. A failed write
    ''' shows the error and leaves the form open. The two flags are joined with Or, so both
    ''' getChangesMade and blnDataDownload are evaluated.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        'Call saveReadings If text screen contains data
        If MainDisplay1.getChangesMade Or blnDataDownload Then
            MsgBox("There is data in the text screen. The program will give you the option to save it before the program shuts down.")
            Dim saveReadingString As String = ""
            Dim strOuput As String = ""
            'Start by calling the Save Reading Function in the Main Display and set FileName
            SaveFileDialog1.FileName = MainDisplay1.getJobID
            If (SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel) Then
                saveReadingString = MainDisplay1.saveReadings
                strOuput = SaveFileDialog1.FileName
                If SaveFileDialog1.FileName <> "" Then
                    Try
                        My.Computer.FileSystem.WriteAllText(strOuput, saveReadingString, False)
                        ' Saved, so the form closes without FormClosing asking again.
                        RemoveHandler MyBase.FormClosing, AddressOf Form1_FormClosing
                        Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Save Error")
                    End Try
                End If
            Else
                 ' The user cancelled the dialog. The closing handler is still attached here, so
                 ' Close runs saveReadings, which shows the message and the save dialog again.
                 Close()
            End If
        Else
            ' No pending data: Close still raises FormClosing, whose saveReadings finds nothing to
            ' save and returns.
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Every close path, including the Exit menu and the window button, runs this check, but for
    ''' Exit after it has saved the file itself. The close is never cancelled.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


        'Call saveReadings If text screen contains data
        saveReadings()
    End Sub

    ''' <summary>
    ''' Runs the same prompt-and-save sequence as the Exit handler but never closes anything itself.
    ''' Cancel, an empty name or a write error just returns, and the data is not written.
    ''' </summary>
    Private Sub saveReadings()

        If MainDisplay1.getChangesMade Or blnDataDownload Then
            MsgBox("There is data in the text screen. The program will give you the option to save it before the program shuts down.")
            Dim saveReadingString As String = ""
            Dim strOuput As String = ""
            'Start by calling the Save Reading Function in the Main Display and set FileName
            SaveFileDialog1.FileName = MainDisplay1.getJobID
            If (SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel) Then
                saveReadingString = MainDisplay1.saveReadings
                strOuput = SaveFileDialog1.FileName
                If SaveFileDialog1.FileName <> "" Then
                    Try
                        My.Computer.FileSystem.WriteAllText(strOuput, saveReadingString, False)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Save Error")
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-probes whatever COMPORTname currently holds, without changing it.
    ''' </summary>
    Private Sub CheckIfMeterIsConnectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckIfMeterIsConnectedToolStripMenuItem.Click
        CheckIfMeterIsConnected()
    End Sub


    ''' <summary>
    ''' Shows the PC's local time, for comparison with the meter clock read below.
    ''' </summary>
    Private Sub ComputerClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Current local time: " & My.Computer.Clock.LocalTime)
    End Sub

    ''' <summary>
    ''' Reads the meter clock by sending character code 34 and waiting up to 1000 ms for exactly 11
    ''' bytes. Characters 1–5 are shown as the time, 7–8 as the month and 10–11 as the day, and
    ''' characters 6 and 9 are skipped. A poll must see exactly 11 bytes, so a count that jumps past
    ''' 11 keeps the loop running until the timeout and is reported as an error.
    ''' </summary>
    Private Sub MeterClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim intCharIN, intTickCount As Integer
        Dim strMeterString, strMeterTime, strMeterMonth, strMeterDay As String
        strMeterString = ""
        strMeterTime = ""
        strMeterMonth = ""
        strMeterDay = ""
        ' The port is closed before PortName is set because SerialPort throws
        ' InvalidOperationException when PortName changes on an open port. This Close-then-set
        ' order recurs in every exchange below.
        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()
        SerialPortmeterread.Write(Chr(34))
        ''' Use system tickcount to find timeout 
        intTickCount = My.Computer.Clock.TickCount
        ' TickCount is in milliseconds, so the bound is about one second. BytesToRead is polled in
        ' a tight loop with no sleep, which keeps the UI thread busy for the whole wait.
        Do Until intCharIN = 11 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        If intCharIN <> 11 Then MsgBox("      Meter Communication Error")
        If intCharIN = 11 Then
            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()
            strMeterTime = Mid(strMeterString, 1, 5)
            strMeterMonth = Mid(strMeterString, 7, 2)
            strMeterDay = Mid(strMeterString, 10, 2)
            MsgBox("Current Time in Meter " & Chr(13) & "Time   " & _
                   strMeterTime & Chr(13) & "Date   " & _
                    strMeterDay & "-" & strMeterMonth)
        End If
        ' This covers the error path, where the port is still open. On success the port was
        ' already closed, and closing it again does nothing.
        SerialPortmeterread.Close()
    End Sub

    ''' <summary>
    ''' Writes the PC's 24-hour time, month and day into the meter one digit at a time. After '%'
    ''' draws a '*' reply, each of eight digits (hour, minute, month, day, tens before units) is
    ''' sent and must echo back unchanged within about 1000 ms. A matching echo is acknowledged with
    ''' '@' and the next digit follows. The last '@' waits for a reply that is shown as the new
    ''' setting. The first wrong or missing echo ends the chain with nothing more sent.
    ''' </summary>
    Private Sub SetMeterClockToComputerClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim timenow As DateTime = DateTime.Now
        Dim strHour1, strMinute1, strMonth1, strDay1 As String
        ' HH, mm, MM and dd are zero-padded two-digit formats, so Mid positions 1 and 2 always
        ' exist. For example, 09:45 on 3 July gives the digits 0, 9, 4, 5, 0, 7, 0, 3 in sending
        ' order.
        strHour1 = Mid(timenow.ToString("HH"), 1, 1)
        Dim strHour2 As String = Mid(timenow.ToString("HH"), 2, 1)
        strMinute1 = Mid(timenow.ToString("mm"), 1, 1)
        Dim strMinute2 As String = Mid(timenow.ToString("mm"), 2, 1)
        strMonth1 = Mid(timenow.ToString("MM"), 1, 1)
        Dim strMonth2 As String = Mid(timenow.ToString("MM"), 2, 1)
        strDay1 = Mid(timenow.ToString("dd"), 1, 1)
        Dim strDay2 As String = Mid(timenow.ToString("dd"), 2, 1)

        Dim strTimezero As String
        Dim intCharIN, intTickCount As Integer
        Dim strMeterString, strMeterTime, strMeterMonth, strMeterDay As String
        strTimezero = "%"
        strMeterString = ""
        strMeterTime = ""
        strMeterMonth = ""
        strMeterDay = ""
        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()
        SerialPortmeterread.Write(strTimezero)
        ''' Use system tickcount to find timeout 
        intTickCount = My.Computer.Clock.TickCount
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        ' When the meter is silent the message appears, but the code still reads. The empty reply
        ' then fails the '*' test, and nothing more is sent.
        If intCharIN = 0 Then MsgBox("     Meter Communication Error")
        ' The count is reset so the next one-byte wait starts from zero. Left at 1, that loop
        ' would end at once without waiting for the echo.
        intCharIN = 0
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        Call SerialPortmeterread.Close()
        If strMeterString = "*" Then
            strMeterString = ""
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write(strHour1)
            ''' Use system tickcount to find timeout 
            intTickCount = My.Computer.Clock.TickCount
            Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                intCharIN = SerialPortmeterread.BytesToRead
            Loop
            If intCharIN = 0 Then MsgBox("Meter Communication Error 1")
            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
            Call SerialPortmeterread.Close()
            ' The meter must echo the same digit. A different reply ends the sequence here
            ' silently; an empty one has already shown the numbered error above.
            If strMeterString = strHour1 Then
                intCharIN = 0
                strMeterString = ""
                SerialPortmeterread.PortName = COMPORTname
                SerialPortmeterread.Open()
                ' '@' is written on a freshly opened port, which is closed at once with no reply
                ' awaited. The next digit then goes out on a reopened port.
                SerialPortmeterread.Write("@")
                SerialPortmeterread.Close()
                SerialPortmeterread.PortName = COMPORTname
                SerialPortmeterread.Open()
                SerialPortmeterread.Write(strHour2)
                ''' Use system tickcount to find timeout 
                intTickCount = My.Computer.Clock.TickCount
                Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                    intCharIN = SerialPortmeterread.BytesToRead
                Loop
                ' Every later digit repeats this echo test. The number in each error text (1 to 8,
                ' and 9 for the final reply) shows which step received nothing.
                If intCharIN = 0 Then MsgBox("Meter Communication Error 2")
                strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                Call SerialPortmeterread.Close()
                If strMeterString = strHour2 Then
                    intCharIN = 0
                    strMeterString = ""
                    SerialPortmeterread.PortName = COMPORTname
                    SerialPortmeterread.Open()
                    SerialPortmeterread.Write("@")
                    SerialPortmeterread.Close()
                    SerialPortmeterread.PortName = COMPORTname
                    SerialPortmeterread.Open()
                    SerialPortmeterread.Write(strMinute1)
                    ''' Use system tickcount to find timeout 
                    intTickCount = My.Computer.Clock.TickCount
                    Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                        intCharIN = SerialPortmeterread.BytesToRead
                    Loop
                    If intCharIN = 0 Then MsgBox("Meter Communication Error 3")
                    strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                    Call SerialPortmeterread.Close()
                    If strMeterString = strMinute1 Then
                        intCharIN = 0
                        strMeterString = ""
                        SerialPortmeterread.PortName = COMPORTname
                        SerialPortmeterread.Open()
                        SerialPortmeterread.Write("@")
                        SerialPortmeterread.Close()
                        SerialPortmeterread.PortName = COMPORTname
                        SerialPortmeterread.Open()
                        SerialPortmeterread.Write(strMinute2)
                        ''' Use system tickcount to find timeout 
                        intTickCount = My.Computer.Clock.TickCount
                        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                            intCharIN = SerialPortmeterread.BytesToRead
                        Loop
                        If intCharIN = 0 Then MsgBox("Meter Communication Error 4")
                        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                        Call SerialPortmeterread.Close()
                        If strMeterString = strMinute2 Then
                            intCharIN = 0
                            strMeterString = ""
                            SerialPortmeterread.PortName = COMPORTname
                            SerialPortmeterread.Open()
                            SerialPortmeterread.Write("@")
                            SerialPortmeterread.Close()
                            SerialPortmeterread.PortName = COMPORTname
                            SerialPortmeterread.Open()
                            SerialPortmeterread.Write(strMonth1)
                            ''' Use system tickcount to find timeout 
                            intTickCount = My.Computer.Clock.TickCount
                            Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                                intCharIN = SerialPortmeterread.BytesToRead
                            Loop
                            If intCharIN = 0 Then MsgBox("Meter Communication Error 5")
                            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                            Call SerialPortmeterread.Close()
                            If strMeterString = strMonth1 Then
                                intCharIN = 0
                                strMeterString = ""
                                SerialPortmeterread.PortName = COMPORTname
                                SerialPortmeterread.Open()
                                SerialPortmeterread.Write("@")
                                SerialPortmeterread.Close()
                                SerialPortmeterread.PortName = COMPORTname
                                SerialPortmeterread.Open()
                                SerialPortmeterread.Write(strMonth2)
                                ''' Use system tickcount to find timeout 
                                intTickCount = My.Computer.Clock.TickCount
                                Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                                    intCharIN = SerialPortmeterread.BytesToRead
                                Loop
                                If intCharIN = 0 Then MsgBox("Meter Communication Error 6")
                                strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                                Call SerialPortmeterread.Close()
                                If strMeterString = strMonth2 Then
                                    intCharIN = 0
                                    strMeterString = ""
                                    SerialPortmeterread.PortName = COMPORTname
                                    SerialPortmeterread.Open()
                                    SerialPortmeterread.Write("@")
                                    SerialPortmeterread.Close()
                                    SerialPortmeterread.PortName = COMPORTname
                                    SerialPortmeterread.Open()
                                    SerialPortmeterread.Write(strDay1)
                                    ''' Use system tickcount to find timeout 
                                    intTickCount = My.Computer.Clock.TickCount
                                    Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                                        intCharIN = SerialPortmeterread.BytesToRead
                                    Loop
                                    If intCharIN = 0 Then MsgBox("Meter Communication Error 7")
                                    strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                                    Call SerialPortmeterread.Close()
                                    If strMeterString = strDay1 Then
                                        intCharIN = 0
                                        strMeterString = ""
                                        SerialPortmeterread.PortName = COMPORTname
                                        SerialPortmeterread.Open()
                                        SerialPortmeterread.Write("@")
                                        SerialPortmeterread.Close()
                                        SerialPortmeterread.PortName = COMPORTname
                                        SerialPortmeterread.Open()
                                        SerialPortmeterread.Write(strDay2)
                                        ''' Use system tickcount to find timeout 
                                        intTickCount = My.Computer.Clock.TickCount
                                        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
                                            intCharIN = SerialPortmeterread.BytesToRead
                                        Loop
                                        If intCharIN = 0 Then MsgBox("Meter Communication Error 8")
                                        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                                        Call SerialPortmeterread.Close()
                                        If strMeterString = strDay2 Then
                                            intCharIN = 0
                                            strMeterString = ""
                                            SerialPortmeterread.PortName = COMPORTname
                                            SerialPortmeterread.Open()
                                            SerialPortmeterread.Write("@")
                                            ' The final '@' stays on the open port and waits for
                                            ' 11 bytes. Unlike the digit steps, a partial reply is
                                            ' still read and shown; only an empty one gives error
                                            ' 9.
                                            intTickCount = My.Computer.Clock.TickCount
                                            Do Until intCharIN = 11 Or My.Computer.Clock.TickCount > intTickCount + 1000
                                                intCharIN = SerialPortmeterread.BytesToRead
                                            Loop
                                            If intCharIN = 0 Then MsgBox("Meter Communication Error 9")
                                            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
                                            Call SerialPortmeterread.Close()
                                            ' The meter's raw reply text is shown unparsed.
                                            MsgBox("Time and Date in meter now set to " & strMeterString)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each COM item stores its port name, saves it to My.Settings and immediately probes it.
    ''' Because the caption is updated before the probe, the menu shows the port even when the probe
    ''' fails.
    ''' </summary>
    Private Sub COM1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM1ToolStripMenuItem.Click
        COMPORTname = "COM1"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    Private Sub COM2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM2ToolStripMenuItem.Click
        COMPORTname = "COM2"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    Private Sub COM3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM3ToolStripMenuItem.Click
        COMPORTname = "COM3"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    Private Sub COM4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM4ToolStripMenuItem.Click
        COMPORTname = "COM4"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    Private Sub COM5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM5ToolStripMenuItem.Click
        COMPORTname = "COM5"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    Private Sub COM6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM6ToolStripMenuItem.Click
        COMPORTname = "COM6"
        COMportSettings(COMPORTname)
        CheckIfMeterIsConnected()
    End Sub

    ''' <summary>
    ''' My.Settings.COMport is read back at load. The menu caption carries the chosen name in
    ''' parentheses.
    ''' </summary>
    Private Sub COMportSettings(ByVal portName As String)
        My.Settings.COMport = portName
        SelectCOMPORTToolStripMenuItem.Text = "Select COM PORT (" & portName & ")"

    End Sub

    ''' <summary>
    ''' Asks the meter for its stored-reading and free-space counts with '&amp;', waiting up to
    ''' 10000 ms for exactly 7 bytes. It does nothing while blnConnected is False.
    ''' </summary>
    Private Sub CheckDatabaseStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDatabaseStatusToolStripMenuItem.Click
        Dim intNumberOfFiles, intCharIN, intSpaceAvailable As Integer
        Dim strMeterString As String = ""
        ' Get current files stored number and available 
        If blnConnected = True Then
            intCharIN = 0
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write("&")
            ''' Use system tickcount to find timeout 
            Dim intTickCount As Integer = My.Computer.Clock.TickCount
            Do Until intCharIN = 7 Or My.Computer.Clock.TickCount > intTickCount + 10000
                intCharIN = SerialPortmeterread.BytesToRead
            Loop
            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
            Call SerialPortmeterread.Close()
            If intCharIN <> 7 Then MsgBox("Communication Error -  Please check connection")
            If intCharIN = 7 Then
                ' Characters 2–4 and 5–7 are converted to Integer implicitly. A reply with 012 and
                ' 388 in those places reports 12 readings and 388 spaces; non-digit text there
                ' throws InvalidCastException.
                intNumberOfFiles = Mid(strMeterString, 2, 3)
                intSpaceAvailable = Mid(strMeterString, 5, 3)
                MsgBox("There are " & intNumberOfFiles & " readings saved in the Database" & Chr(13) & "There are " & _
                    intSpaceAvailable & " Database spaces available")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Locks the menus and shows the progress indicators for the length of the download;
    ''' bgWorker_RunWorkerCompleted restores them. Nothing starts until a probe has marked the meter
    ''' connected.
    ''' </summary>
    Private Sub DownloadDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadDatabaseToolStripMenuItem.Click
        If blnConnected = True Then
            mnuDownload.Enabled = False
            mnuFile.Enabled = False
            mnuSetup.Enabled = False
            mnuTestMode.Enabled = False
            lblLoadingGif.Visible = True
            ProgressBar1.Visible = True
            ' Start a procedure that sends a message when it is completed
            Call bgWorker.RunWorkerAsync()
        End If

    End Sub


    ''' <summary>
    ''' Runs off the UI thread. It opens the session with '!', reads the counts with '&amp;', then
    ''' sends ']' and reads the data into the field strMeterData. The field intDownloadCount is also
    ''' set here, and the completion handler reads both after the worker ends. If the '$' reply is
    ''' missing, strMeterData keeps its earlier value, which is empty after any previous completion.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        'Backgound worker to do the download of the database Process.
        Dim intCharIN As Integer
        Dim strMeterString As String = ""
        Dim strMeterStringRest As String = ""

        ' start downloading process
        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()
        SerialPortmeterread.Write("!")
        ''' Use system tickcount to find timeout 
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        SerialPortmeterread.Close()
        ' Any reply other than a single '$' shows this message, and the worker then ends without
        ' changing the fields.
        If strMeterString <> "$" Then MsgBox("    Communication Error")
        Dim intSpaceAvailable, intNumberOfFiles As Integer
        If strMeterString = "$" Then
            strMeterString = ""
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write("&")
            ' intCharIN is not reset here, but it still holds 0 or 1 from the first wait. Neither
            ' equals 7, so this loop still polls until 7 bytes arrive or 10 s pass.
            intTickCount = My.Computer.Clock.TickCount
            Do Until intCharIN = 7 Or My.Computer.Clock.TickCount > intTickCount + 10000
                intCharIN = SerialPortmeterread.BytesToRead
            Loop
            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()
            ' If the count reply never reaches 7 bytes, intNumberOfFiles stays 0. The estimate
            ' then becomes 5 s, and intDownloadCount becomes 0.
            If intCharIN <> 7 Then MsgBox("Communication Error -  Please check connection")
            If intCharIN = 7 Then
                intNumberOfFiles = Mid(strMeterString, 2, 3)
                intSpaceAvailable = Mid(strMeterString, 5, 3)
            End If
            Dim intDownloadTimeEst As Integer
            ' Integer / Integer gives a Double, and assigning it to an Integer rounds half to
            ' even. For example, 123 readings give 12.3 → 12, plus 5 = 17 s; 25 readings give 2.5
            ' → 2, plus 5 = 7 s.
            intDownloadTimeEst = intNumberOfFiles / 10
            intDownloadTimeEst = intDownloadTimeEst + 5
            intDownloadCount = intNumberOfFiles


            MsgBox("The Computer is about to download the data from the Meter Database" & Chr(13) & "There are " _
                   & intNumberOfFiles & " Data readings in the Database. This will take approximately " _
                   & intDownloadTimeEst & " Seconds")
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            ' An estimate of 17 s becomes a ReadTimeout of 17000 ms. The timeout applies to each
            ' ReadTo below separately.
            SerialPortmeterread.ReadTimeout = intDownloadTimeEst * 1000
            SerialPortmeterread.Write("]")
            ' The data runs up to a first ';', and a second block runs up to the next ';'. ReadTo
            ' drops each ';', and the two parts are joined. ReadTimeout is the estimate above, so a
            ' meter that stops sending ends the worker with a TimeoutException.
            strMeterString = SerialPortmeterread.ReadTo(";")
            strMeterStringRest = SerialPortmeterread.ReadTo(";")
            SerialPortmeterread.Close()
            strMeterString = strMeterString & strMeterStringRest
            strMeterData = strMeterString

        End If
    End Sub
    ''' <summary>
    ''' Runs back on the UI thread after DoWork and re-enables the menus and print buttons whatever
    ''' the outcome. A worker exception is shown. If the meter's count matches verifyDownload's,
    ''' success is reported and, unless the fourth line is END, the text goes to MainDisplay1 and
    ''' blnDataDownload is set. A mismatch is reported as corruption. strMeterData is cleared in
    ''' every case.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        'This event is raised on completion of the database download background thread.
        Dim strList() As String
        Dim intVerifyCount As Integer
        lblLoadingGif.Visible = False
        ProgressBar1.Visible = False
        btnPreview.Enabled = True
        btnPrintReading.Enabled = True

        mnuDownload.Enabled = True
        mnuFile.Enabled = True
        mnuSetup.Enabled = True
        mnuTestMode.Enabled = True
        ' strList(3) is indexed only inside the branch where strMeterData is non-empty.
        strList = Split(strMeterData, vbCrLf)
        'VERIFY Download, if Verification is correct, move file to next Download step.
        intVerifyCount = verifyDownload(strMeterData)

        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "  Communication Error")
        ElseIf intDownloadCount = intVerifyCount Then
            If strMeterData <> "" Then
                MsgBox("Database has been successfully downloaded", MsgBoxStyle.Information)
                ' When the fourth line is END the data is not loaded, and blnDataDownload is
                ' cleared, so this download no longer triggers the save prompt on its own.
                If strList(3) <> "END" Then
                    MainDisplay1.loadMeterData(strMeterData)
                    blnDataDownload = True
                Else
                    blnDataDownload = False
                End If

            End If

        Else
            MsgBox("Database was corrupted during download.Repeat the Download process.", MsgBoxStyle.Exclamation)
            strMeterData = ""
        End If
        strMeterData = ""
    End Sub

    ''' <summary>
    ''' Counts the lines strictly between the first START and the next END. For example, the lines
    ''' header, START, r1, r2, END, r3 give 2: START itself is not counted, and lines after END are
    ''' ignored. Without START the count is 0. Without END, every line after START counts, including
    ''' an empty one left by a trailing CRLF.
    ''' </summary>
    Private Function verifyDownload(ByVal strMeterData As String)
        Dim strList() As String
        Dim intReadingCount As Integer
        Dim blnCountRead As Boolean
        strList = Split(strMeterData, vbCrLf)
        intReadingCount = 0
        blnCountRead = False
        For intcount = 0 To strList.Length - 1
            If strList(intcount) = "END" Then Exit For
            If blnCountRead = True Then intReadingCount = intReadingCount + 1
            If strList(intcount) = "START" Then
                blnCountRead = True
            End If
        Next
        Return intReadingCount
    End Function

    ''' <summary>
    ''' Sets the caption, passes the stored company, phone and user name to MainDisplay1, and
    ''' restores the last COM port. The menu caption changes only when a port name was saved. No
    ''' probe runs here, so blnConnected stays False until a COM item or a check succeeds.
    ''' </summary>
    Private Sub SYRINEXMeterProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "  SYRINEX Reporter v7.07"

        MainDisplay1.loadUserInformation(My.Settings.companyName, My.Settings.companyPhone, My.Settings.userName)

        Try
            COMPORTname = My.Settings.COMport
            If My.Settings.COMport <> "" Then
                SelectCOMPORTToolStripMenuItem.Text = "Select COM PORT (" & COMPORTname & ")"

            End If
        Catch ex As Exception
            MsgBox("COM Ports not available!   ", MsgBoxStyle.Exclamation, "  COM Port Error")
        End Try

    End Sub

#Region "PRINT Support Section"
#Region "Printing Single Page"
    ''' <summary>
    ''' Character position in RichTextBox1.Text where the next printed page starts. pdoc_PrintPage
    ''' advances it and resets it to 0 after the last page, so the next job starts from the top.
    ''' </summary>
    Private intPrintOffset As Integer
    ''' <summary>
    ''' Prints one page of RichTextBox1's text per call. It measures how many characters of the
    ''' remaining text fit in the margin rectangle, draws from intPrintOffset, advances the offset
    ''' by that amount, and asks for another page while text remains.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As System.Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
               Handles PrintDocument1.PrintPage
        ' Sets up a RectangleF that specifies the rectangle to be filled with 
        '     character data from the display string.
        ' Sets up a StringFormat that specifies the tabs.  When the printer 
        '     runs into a tab character, it adds enough blank characters to
        '     the text so that the alignment moves to the next tab stop.
        Dim strFormat As StringFormat
        Dim printFont As Font
        Dim CharsFitted, LinesFilled, PrintHeight, PrintWidth, xpos, ypos As Integer
        Dim RichTextBoxText As String
        Dim rectPrintingArea As RectangleF ' Make a RectangleF structure with the useful portion of the
        ' page (the page with the margins removed).
        RichTextBoxText = RichTextBox1.Text
        printFont = New Font("Arial", 10)
        Dim Temp As Integer
        With Me.PrintDocument1.DefaultPageSettings
            ' The printable height is the paper height less the top and bottom margins and 20.
            ' Example: a page 850 wide and 1100 high with 100-unit margins gives a height of 880 and
            ' a width of 640. In landscape the two values are swapped.
            PrintHeight = .PaperSize.Height - _
                    .Margins.Top - _
                    .Margins.Bottom - 20
            PrintWidth = .PaperSize.Width - _
                    .Margins.Left - _
                    .Margins.Right - 10
            xpos = .Margins.Left
            ypos = .Margins.Top
        End With

        If Me.PrintDocument1.DefaultPageSettings.Landscape = True Then
            ' Specify that the text is printed in the Landscape orientation.
            Temp = PrintHeight
            PrintHeight = PrintWidth
            PrintWidth = Temp

        End If

        ' Set up a RectangleF structure for the printing area with the printing
        ' margins accounted for.
        rectPrintingArea = New RectangleF( _
                xpos, _
                ypos, _
                PrintWidth, _
                PrintHeight)
        strFormat = New StringFormat()
        ' With a first offset of 0, each of the five stops lies 100 units after the one before.
        ' This matches the 100-spaced stops set on RichTextBox1.
        strFormat.SetTabStops(0, _
                               New Single() _
                               {100, 100, 100, 100, 100})

        ' MeasureString finds the number of characters that fit in the printing area.
        e.Graphics.MeasureString(Mid(RichTextBoxText, intPrintOffset + 1), _
                                       printFont, _
                                       New SizeF(CSng(PrintWidth), _
                                                   CSng(PrintHeight)), _
                                       strFormat, _
                                       CharsFitted, _
                                       LinesFilled)

        ' Print each page text.
        e.Graphics.DrawString(Mid(RichTextBoxText, intPrintOffset + 1), printFont, Brushes.Black, rectPrintingArea, strFormat)

        ' For example, if 2500 characters remain and 1800 fit, the offset moves to 1800 and a
        ' second page prints the remaining 700.
        intPrintOffset = intPrintOffset + CharsFitted
        If intPrintOffset < RichTextBox1.Text.Length Then
            ' Set MorePages to True if there is more text to print.
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            intPrintOffset = 0

        End If

    End Sub
#End Region 'End of print Support Section
#Region "SET TABS IN TEXT BOX, DISABLE/DISPLAY TAB"
    ''' <summary>
    ''' Reapplies tab handling on every text change. AcceptsTab lets the Tab key insert a tab
    ''' character, and SelectionTabs places stops at 100, 200, 300, 400 and 500 pixels for the
    ''' current selection.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Dim Tabs As Integer() = {100, 200, 300, 400, 500}
        RichTextBox1.AcceptsTab = True
        RichTextBox1.SelectionTabs = Tabs
    End Sub
#End Region 'End set print up
#End Region 'End Print Support Section
#Region "CHECK METER CONNECTION "
    ''' <summary>
    ''' Only an exact '$' reply within about 1 second marks the meter as connected. blnConnected
    ''' gates the status, download and test-mode commands. A port that cannot be opened clears it.
    ''' </summary>
    Private Sub CheckIfMeterIsConnected()
        '' This program : Check to see if communicaion is connected with the
        ''                PSM meter. Send Out "!" to OPeN which should result in a return of $ if the
        ''                Meter is connected. If the communcation is not found then it will send
        ''                an error message.
        Dim intCharIN As Integer
        Dim strMeterString As String = ""
        Try
            ' An open failure, such as a missing or busy port, clears blnConnected and skips the
            ' probe.
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            blnConnected = False
            Exit Sub
        End Try
        SerialPortmeterread.Write("!")
        ' loop here until OK ($ digit in in the Data Receive Buffer
        ' or 1 second time expires
        ''' Use system tickcount to find timeout 
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        ' The wait ends at one byte. If two bytes arrive together, the loop runs to the timeout
        ' and reads both, and that text fails the '$' test.
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        If strMeterString = "$" Then
            MsgBox("          Meter is connected")
            blnConnected = True
        End If
        If strMeterString <> "$" Then
            MsgBox("          Communication Error")
            blnConnected = False
        End If
        ' The port is closed on both the success and the error outcome; on the open-failure path
        ' it was never opened.
        SerialPortmeterread.Close()
        Exit Sub
    End Sub
#End Region
#Region " AUTO SERIAL PORT AVALIABLITY "
    ''' <summary>
    ''' Starts the automatic search over the serial ports the system reports.
    ''' </summary>
    Private Sub AvailableComportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Setserialport()
    End Sub

    ' Finds available serial ports and sets which port is used for the meter connection.
    Public Sub Setserialport()
        ' Starts True and is cleared only when no port answers, so a successful search leaves it
        ' set.
        blnConnected = True
        Dim result As String = ""
        Dim intOpenError As Integer = 0
        Dim intIndex As Integer = 0

        ' Ports are tried from the last name in the list back to the first. The first one that
        ' answers '$' wins and stays in COMPORTname. ListBox1 is hidden and holds only the list of
        ' names. With none the search ends at once.
        For Each sp As String In My.Computer.Ports.SerialPortNames
            ListBox1.Items.Add(sp)
        Next
        intIndex = ListBox1.Items.Count

        intIndex -= 1
        If intIndex < 0 Then
            MsgBox("COM Ports not available!   ", MsgBoxStyle.Exclamation, "  COM Port Error")
            blnConnected = False
            Exit Sub
        End If
        ' Opening here only tests that the port can be opened. CheckMeter closes and reopens it
        ' before sending '!'.
        COMPORTname = ListBox1.Items(intIndex)
        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            intOpenError = 1
        End Try
        If intOpenError = 0 Then
            result = CheckMeter()
            If result = "$" Then
                MsgBox("        Meter is connected")
                Exit Sub
            End If
        End If
        intIndex -= 1
        ' The remaining names are tried the same way, with intOpenError reset each time. A port
        ' that cannot be opened is skipped without a message.
        Do While intIndex >= 0
            COMPORTname = ListBox1.Items(intIndex)
            Call SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            intOpenError = 0
            Try
                SerialPortmeterread.Open()
            Catch ex As Exception
                intOpenError = 1
            End Try
            If intOpenError = 0 Then
                result = CheckMeter()
                If result = "$" Then
                    MsgBox("       Meter is connected")
                    Exit Sub
                End If
            End If
            intIndex -= 1
        Loop
        ' The loop ends when every port has failed (with a single port it never runs).
        MsgBox("      Communication Error. Please check the meter connection and that the ComPort setting is correct." + _
               Chr(13) + "Once the ComPort setting and the meter connection is verified, re-select the correct ComPort under the Setup menu.")
        blnConnected = False
    End Sub
    ''' <summary>
    ''' Returns whatever arrived within about 1000 ms of sending '!', or an empty string if the port
    ''' cannot be opened; callers treat only '$' as a meter. After a successful open, the port is
    ''' closed before returning.
    ''' </summary>
    Private Function CheckMeter() As String
        ' Look to see if Meter is connected
        ' No data communication on com port $ single char returned if onnected
        Dim intOpenError As Integer = 0
        Dim strMeterString As String = ""
        Dim intCharIN As Integer

        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            intOpenError = 1
        End Try
        If intOpenError = 1 Then
            MsgBox("COMport Error")
            Return strMeterString
        End If
        SerialPortmeterread.Write("!")
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        ' loop here until a char is found in read or 1 sec elapses
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        Call SerialPortmeterread.Close()
        Return strMeterString
    End Function
#End Region
#Region "READ Meter Data Values"
    ''' <summary>
    ''' Sends '(' and waits up to 1000 ms for 15 bytes. No bytes gives an error, a lone '~' asks for
    ''' Test Mode, and anything else, even a partial reply, is shown as it arrived.
    ''' </summary>
    Private Sub MeterdataOutput()
        ' Reads the meter data values from the PSM
        ' Meter Data will contain the meter voltage, current and status currently being read
        ' or values associated with the last wave length setting
        ' Function used mainly for the Meter Calibration
        Dim intCharIN As Integer
        Dim strMeterString As String = ""

        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try
        SerialPortmeterread.Write("(")
        'Set TickCount variable for use as time out counter
        Dim intTickCount As Integer = My.Computer.Clock.TickCount

        Do Until intCharIN = 15 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        If intCharIN = 0 Then
            MsgBox("     Communication Error")
        Else
            strMeterString = strMeterString + SerialPortmeterread.ReadExisting
            If strMeterString = "~" Then
                MsgBox("  Make sure the Meter is in Test Mode")
            Else
                MsgBox("Meter Data " & strMeterString)
            End If
        End If
        Call SerialPortmeterread.Close()
        Exit Sub
    End Sub
#End Region
#Region "CHANGE WAVELENGTH MODE"
    ''' <summary>
    ''' Sends ')' and waits about 1000 ms for one byte. '[' confirms the change, an empty reply is a
    ''' communication error, and any other reply asks for Test Mode.
    ''' </summary>
    Private Sub CHANGEwavelength()
        ' Set meter to charge wavelength and reports on present wavelength setting
        Dim intCharIN As Integer
        Dim strMeterString As String = ""

        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try
        SerialPortmeterread.Write(")")
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        If strMeterString = "" Then
            MsgBox("          Communication Error")
        ElseIf (strMeterString = "[") Then
            MsgBox("          Wavelength has been changed")
        Else
            MsgBox("  Make sure the Meter is in Test Mode")
        End If

        Call SerialPortmeterread.Close()
        Exit Sub

    End Sub
#End Region
#Region "CHANGE Measurement METER MODE"
    ''' <summary>
    ''' Uses the same one-byte, 1000 ms exchange as CHANGEwavelength with '*'. ']' confirms, an
    ''' empty reply is an error, and anything else asks for Test Mode.
    ''' </summary>
    Private Sub CHANGEmode()
        ' Set meter into the unit of measurement mode 1=dB and 2=dBm (reports watts)
        Dim intCharIN As Integer
        Dim strMeterString As String = ""

        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try
        SerialPortmeterread.Write("*")
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        If strMeterString = "" Then
            MsgBox("          Communication Error")
        ElseIf (strMeterString = "]") Then
            MsgBox("          Unit of Measurement has been changed")
        Else
            MsgBox("  Make sure the Meter is in Test Mode")
        End If
        Call SerialPortmeterread.Close()
        Exit Sub

    End Sub
#End Region
#Region "ZERO REFERENCE LEVEL"
    ''' <summary>
    ''' Sends '+' and waits for one byte. '{' means zeroed, '}' means not in DB mode, an empty reply
    ''' is an error, and anything else asks for Test Mode.
    ''' </summary>
    Private Sub ZEROoutMODE()
        Dim intCharIN As Integer
        Dim strMeterString As String = ""

        Call SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try
        SerialPortmeterread.Write("+")
        Dim intTickCount As Integer = My.Computer.Clock.TickCount
        Do Until intCharIN = 1 Or My.Computer.Clock.TickCount > intTickCount + 1000
            intCharIN = SerialPortmeterread.BytesToRead
        Loop
        strMeterString = strMeterString + SerialPortmeterread.ReadExisting
        If strMeterString = "" Then
            MsgBox("          Communication Error")
        ElseIf (strMeterString = "{") Then
            MsgBox("          Wavelength has been zeroed out")
        ElseIf (strMeterString = "}") Then
            MsgBox("          Not in DB Mode")
        Else
            MsgBox("  Make sure the Meter is in Test Mode")
        End If
        Call SerialPortmeterread.Close()
        Exit Sub
    End Sub
#End Region
#Region "Calibration Menu"
    ''' <summary>
    ''' The calibration items do nothing while blnConnected is False; each helper opens and closes
    ''' the port itself.
    ''' </summary>
    Private Sub ChangeWavelengthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeWavelengthToolStripMenuItem.Click
        If blnConnected = True Then
            CHANGEwavelength()

        End If
    End Sub
    Private Sub ChangeModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeModeToolStripMenuItem.Click
        If blnConnected = True Then
            CHANGEmode()
        End If
    End Sub
    Private Sub MeterDataToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeterDataToolStripMenuItem1.Click
        If blnConnected = True Then
            MeterdataOutput()
        End If
    End Sub
    Private Sub ZeroReferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeroReferenceToolStripMenuItem.Click
        If blnConnected = True Then
            ZEROoutMODE()
        End If
    End Sub
#End Region

#Region "Call UserInformation Program"
    ''' <summary>
    ''' ShowDialog blocks until the dialog closes, so the reload that follows reads My.Settings as
    ''' they stand afterwards.
    ''' </summary>
    Private Sub UserInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserInformationToolStripMenuItem.Click
        frmUserInfo.ShowDialog()
        MainDisplay1.loadUserInformation(My.Settings.companyName, My.Settings.companyPhone, My.Settings.userName)

    End Sub
#End Region
#Region "PRINTING of CONTROL USER INFORMATION AND METER DATA"
    ''' <summary>
    ''' Each call builds a new PrintDocument wired to Print_SinglePage. The report therefore uses
    ''' fresh default page settings rather than PrintDocument1's and does not touch intPrintOffset.
    ''' </summary>
    Private Function PreparePrintDocument() As PrintDocument
        Dim pd As New PrintDocument
        AddHandler pd.PrintPage, AddressOf Print_SinglePage  'Set up print document.
        Return pd

    End Function

    ''' <summary>
    ''' Draws the whole report on one page at fixed positions. The title and subtitle sit near y 70
    ''' and the user information at y 140. Then come three sections (meter reading, fiber
    ''' parameters, test results), each under a 5-unit bar and a heading, with their text taken from
    ''' MainDisplay1. Section text is drawn from a point, so it is not wrapped, and HasMorePages is
    ''' False, so overflow is not carried to another page.
    ''' </summary>
    Private Sub Print_SinglePage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '  Print out the user info, meter data and fiber information when a button is pressed
        Dim titleFont As Font
        Dim textFont As New Font("Microsoft Sans Serif", 10)
        Dim strFiberParameters, strMeterReading As String
        Dim intTextX, intLineHeight, intHeadingX As Integer
        Dim headingFont As New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        intHeadingX = 60
        intLineHeight = 5
        intTextX = 80
        titleFont = New Font("Microsoft Sans Serif", 18, FontStyle.Bold)
        e.Graphics.DrawString("Contoso Cable Testing", titleFont, Brushes.Black, 50, 70)
        Dim strTestResults As String
        Dim subtitleFont As New Font("Microsoft Sans Serif", 14, FontStyle.Regular)
        e.Graphics.DrawString("Cable Plant Reporter", subtitleFont, Brushes.Black, 400, 76)
        Dim strUserInformation As String = MainDisplay1.printUserInformation()
        e.Graphics.DrawString(strUserInformation, textFont, Brushes.Black, 70, 140)
        ' Each bar starts at x 30 and is the page width less 120 wide. On an 850-wide page it runs
        ' from 30 to 760.
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(30, 270, e.PageBounds.Width - 120, intLineHeight))     ' Draw separator line
        e.Graphics.DrawString("Meter Reading", headingFont, Brushes.Black, intHeadingX, 290)
        strMeterReading = MainDisplay1.printMeterReading()
        e.Graphics.DrawString(strMeterReading, textFont, Brushes.Black, intTextX, 340)
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(30, 500, e.PageBounds.Width - 120, intLineHeight))
        e.Graphics.DrawString("Fiber Parametes", headingFont, Brushes.Black, intHeadingX, 520)
        strFiberParameters = MainDisplay1.printFiberParameters()
        e.Graphics.DrawString(strFiberParameters, textFont, Brushes.Black, intTextX, 570)
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(30, 700, e.PageBounds.Width - 120, intLineHeight))
        e.Graphics.DrawString("Fiber Test Results", headingFont, Brushes.Black, intHeadingX, 720)
        strTestResults = MainDisplay1.printTestResults()
        e.Graphics.DrawString(strTestResults, textFont, Brushes.Black, intTextX, 770)
        e.HasMorePages = False
        ' All four fonts are created for each page, so each is disposed once drawing is done.
        titleFont.Dispose()
        textFont.Dispose()
        headingFont.Dispose()
        subtitleFont.Dispose()
    End Sub

    ''' <summary>
    ''' Prints straight to the document's default printer with no dialog. Exceptions from Print,
    ''' including those raised in Print_SinglePage, are shown as a printer error.
    ''' </summary>
    Private Sub btnPrintReading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReading.Click
        ' Now print document
        Dim pd As PrintDocument = PreparePrintDocument()
        Try
            pd.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  Printer Error")
        End Try
    End Sub

    ''' <summary>
    ''' The preview opens maximized and renders its page by calling Print_SinglePage on a fresh
    ''' document.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            PrintPreviewDialog1.Document = PreparePrintDocument()
            PrintPreviewDialog1.WindowState = FormWindowState.Maximized
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Printer Error")
        End Try
    End Sub
#End Region
End Class
