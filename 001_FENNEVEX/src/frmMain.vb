''' <summary>
''' Drives a serial-port meter from a Windows form. It finds and probes the port, reads and sets the
''' meter clock, queries and downloads the meter's database, and sends one-character test-mode
''' commands. Most exchanges write one command, then poll BytesToRead until an expected byte count
''' arrives or about one second passes (ten seconds for the database count); the database dump
''' itself is read with ReadTo on a BackgroundWorker. The worker leaves the text in the strMeterData
''' field, and the completion handler on the UI thread compares the number of lines between START
''' and END with the count the meter reported before handing the text to MainDisplay1.
''' blnDataDownload, blnSaveChanges and MainDisplay1.getChangesMade decide whether Open and closing
''' prompt to save, and whether that goes through Save As or to the opened path. Printing either
''' lays out MainDisplay1's report at fixed positions on a fresh PrintDocument, or pages
''' RichTextBox1's text through PrintDocument1.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Port name that every serial exchange assigns to SerialPortmeterread before opening it. It is
    ''' filled from My.Settings.COMport on load, by the COM menu items or by Setserialport's scan,
    ''' and stays empty until one of them gives it a value.
    ''' </summary>
    Dim COMPORTname As String
    ''' <summary>
    ''' Set only by CheckIfMeterIsConnected and Setserialport. The database status, download and
    ''' test-mode menu items do nothing while it is False, so after load they stay inert until a
    ''' probe succeeds.
    ''' </summary>
    Dim blnConnected As Boolean
    ''' <summary>
    ''' True once a download has been loaded into MainDisplay1, and cleared by Open. While it is
    ''' True, the save prompts go through Save As, because downloaded data has no file path yet.
    ''' </summary>
    Dim blnDataDownload As Boolean = False
    ''' <summary>
    ''' True after a successful save, or after the user declines to save at the Open prompt. A
    ''' loaded download and the apply button clear it. While it is True, the Open and closing
    ''' prompts are skipped.
    ''' </summary>
    Dim blnSaveChanges As Boolean = False
    ''' <summary>
    ''' Path of the last opened file. saveReadings overwrites it, and Save As does not change it.
    ''' </summary>
    Dim strOpenFilename As String
    ''' <summary>
    ''' Reading count the meter reported to the worker. RunWorkerCompleted compares it with the
    ''' lines counted by verifyDownload to accept or reject the download.
    ''' </summary>
    Dim intDownloadCount As Integer
    ''' <summary>
    ''' Raw downloaded text, written by the worker thread and read by the completion handler on the
    ''' UI thread. That handler clears it on every path, so a later run starts empty.
    ''' </summary>
    Dim strMeterData As String


    ''' <summary>
    ''' Overwrites the last opened file with MainDisplay1's serialized readings. The value "EMPTY"
    ''' from saveFiberReadings means there is nothing to write; then no file is touched and
    ''' blnSaveChanges keeps its value. A failed write shows the exception text and also leaves the
    ''' flag as it was, so the save prompts still appear later.
    ''' </summary>
    Private Sub saveReadings()
        Dim strmeterDataOutput As String = ""


        strmeterDataOutput = MainDisplay1.saveFiberReadings

        If strmeterDataOutput <> "EMPTY" Then
            Try
                ' WriteAllText with append set to False replaces the file's contents instead of
                ' adding to them.
                My.Computer.FileSystem.WriteAllText(strOpenFilename, strmeterDataOutput, False)
                blnSaveChanges = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Save Error")
            End Try
        End If
        Console.WriteLine(blnSaveChanges)

    End Sub
    Private Sub mnuSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveFile.Click
        saveReadings()
    End Sub
    ''' <summary>
    ''' Asks for a path, proposing MainDisplay1's job ID as the file name, and writes the readings
    ''' there. Cancelling the dialog, an "EMPTY" result or an empty file name all write nothing. The
    ''' chosen path is not stored in strOpenFilename, so a later plain Save still targets the file
    ''' from the last Open.
    ''' </summary>
    Private Sub saveReadingsAs()
        Dim strmeterDataOutput As String = ""
        Dim strFilename As String = ""

        SaveFileDialog1.FileName = MainDisplay1.getJobID
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then

            strmeterDataOutput = MainDisplay1.saveFiberReadings
            If strmeterDataOutput <> "EMPTY" Then
                strFilename = SaveFileDialog1.FileName
                If SaveFileDialog1.FileName <> "" Then
                    Try
                        My.Computer.FileSystem.WriteAllText(strFilename, strmeterDataOutput, False)
                        blnSaveChanges = True

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  File Save Error")
                    End Try
                End If

            End If
        End If
    End Sub
    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        saveReadingsAs()
    End Sub
    ''' <summary>
    ''' Offers to save pending work, then loads a chosen file into MainDisplay1. The prompt runs
    ''' before the Open dialog, so the user is asked even if they then cancel that dialog. Answering
    ''' No marks the work as handled through blnSaveChanges, so a second Open does not ask again.
    ''' </summary>
    Private Sub mnuOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenFile.Click
        Dim strmsgData As String = "    Database has Not been Saved! Would you like to Save?    " & vbNewLine _
            & "Proceed to Open after the file has been saved."

        Dim blnChangeMade As Boolean
        Dim intMsgBoxResult As Integer


        ' getChangesMade is read once, before the prompt, and only matters when no download is
        ' pending.
        blnChangeMade = MainDisplay1.getChangesMade
        ' Downloaded data has no file yet, so it goes through Save As. Edits to an opened file are
        ' saved to the same path. Once blnSaveChanges is set these prompts are skipped, until a new
        ' download or an applied edit clears it again.
        If Not blnSaveChanges Then
            If blnDataDownload Then
                intMsgBoxResult = MsgBox(strmsgData, MsgBoxStyle.YesNo, "Save Readings")
                If intMsgBoxResult = MsgBoxResult.Yes Then
                    saveReadingsAs()
                Else
                    blnSaveChanges = True
                End If

            ElseIf blnChangeMade = True Then

                intMsgBoxResult = MsgBox(strmsgData, MsgBoxStyle.YesNo, "Save Readings")
                If intMsgBoxResult = MsgBoxResult.Yes Then
                    saveReadings()
                Else
                    blnSaveChanges = True
                End If
            End If
        End If
        Console.WriteLine(blnSaveChanges)


        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            Try
                ' The path is stored before loading, so even when loadSavedFiberReadings throws,
                ' later Saves target the file that failed to load.
                strOpenFilename = OpenFileDialog1.FileName
                MainDisplay1.loadSavedFiberReadings(strOpenFilename)
                ' Clearing blnDataDownload switches later prompts to saving in place at
                ' strOpenFilename rather than through Save As.
                blnDataDownload = False
                ' The print buttons are enabled only after a load succeeds, and disabled again if
                ' it throws.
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
    ''' Previews PrintDocument1, whose pages come from pdoc_PrintPage and RichTextBox1's text. Any
    ''' exception, whatever its cause, is reported with a message asking for an accessible printer.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.ShowDialog()
        Catch ex As System.Exception
            MsgBox("An error occurred while trying to load the document for Print Preview. Make sure you currently have access to a printer. A printer must be connected and accessible for Print Preview to work.", MsgBoxStyle.OkOnly, Me.Text)
        End Try

    End Sub
    ''' <summary>
    ''' Assigning the document lets the print dialog work on PrintDocument1's printer settings, and
    ''' printing starts only when the dialog returns OK.
    ''' </summary>
    Private Sub PrintDialogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''Sets the PrintDocument to be used:
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    ''' <summary>
    ''' Opens the page setup dialog on PrintDocument1's current settings and, on OK, stores the
    ''' result back as its defaults. pdoc_PrintPage reads those defaults for paper size, margins and
    ''' orientation; the readings report built by PreparePrintDocument does not use them.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''Colocamos la configuración actual del diálogo.
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        ''Mostramos el diálogo.
        If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If
    End Sub

    ''' <summary>
    ''' Closing runs frmMain_FormClosing, which may offer to save first.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Same save prompt as Open, except that answering No leaves blnSaveChanges unchanged. The
    ''' close is never cancelled, so the form closes whatever the answer, including when Save As is
    ''' cancelled or the write fails.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strmsgData As String = "    Changes have Not been Saved! Would you like to Save?    "
        Dim blnChangeMade As Boolean
        Dim intMsgBoxResult As Integer

        blnChangeMade = MainDisplay1.getChangesMade
        If Not blnSaveChanges Then
            If blnDataDownload Then

                intMsgBoxResult = MsgBox(strmsgData, MsgBoxStyle.YesNo, "Save Readings")
                If intMsgBoxResult = MsgBoxResult.Yes Then
                    saveReadingsAs()
                End If
            ElseIf blnChangeMade = True Then

                intMsgBoxResult = MsgBox(strmsgData, MsgBoxStyle.YesNo, "Save Readings")
                If intMsgBoxResult = MsgBoxResult.Yes Then
                    saveReadings()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' An applied edit is a change that has not been saved yet, whatever was saved before it.
    ''' </summary>
    Private Sub MainDisplay1_ApplyParameters(ByVal sender As Object, ByVal e As System.EventArgs)
        blnSaveChanges = False
    End Sub
    Private Sub CheckIfMeterIsConnectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckIfMeterIsConnectedToolStripMenuItem.Click
        CheckIfMeterIsConnected()
    End Sub
    ''' <summary>
    ''' Shows the PC's local time, for comparison with the meter clock.
    ''' </summary>
    Private Sub ComputerClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Current local time: " & My.Computer.Clock.LocalTime)
    End Sub
    ''' <summary>
    ''' Asks the meter for its clock by sending a double-quote character, then busy-waits up to 1000
    ''' ms of TickCount for exactly 11 bytes. The loop stops early only at exactly 11, so any other
    ''' count, including more than 11 arriving in one poll, ends in the error message. The reply is
    ''' cut by position: characters 1–5 become the time, 7–8 the day and 10–11 the month, so the 6th
    ''' and 9th characters are skipped and the date is shown month first.
    ''' </summary>
    Private Sub MeterClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim intAvailableBytesToRead As Integer
        Dim intstartTicks As Integer
        Dim strMeterTime As String = ""
        Dim strMeterHour As String
        Dim strMeterDay As String = ""
        Dim strMeterMonth As String = ""

        ' Closing first lets the port be renamed even if an earlier exchange left it open, since
        ' PortName cannot be changed on an open SerialPort.
        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()

        SerialPortmeterread.Write(Chr(34))
        intstartTicks = My.Computer.Clock.TickCount
        ' The counter starts at 0, so the loop polls at least once before it can stop.
        Do Until intAvailableBytesToRead = 11 Or My.Computer.Clock.TickCount > intstartTicks + 1000
            intAvailableBytesToRead = SerialPortmeterread.BytesToRead
        Loop
        If intAvailableBytesToRead <> 11 Then
            MsgBox("      Meter Communication Error")
        End If
        If intAvailableBytesToRead = 11 Then
            strMeterTime = strMeterTime & SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()

            strMeterHour = Mid(strMeterTime, 1, 5)
            strMeterDay = Mid(strMeterTime, 7, 2)
            strMeterMonth = Mid(strMeterTime, 10, 2)
            MsgBox("Current Time in Meter " & vbCr & "Time   " & strMeterHour & vbCr & "Date   " & strMeterMonth & "-" & strMeterDay)
        End If
        SerialPortmeterread.Close()
    End Sub

    ''' <summary>
    ''' Sets the meter clock to the PC's current hour, minute, month and day (no seconds or year)
    ''' through a digit-by-digit handshake. "%" must be answered with "*". Each digit is then sent
    ''' alone and must come back unchanged, after which "@" is written without waiting for a reply,
    ''' before the next digit. A wrong echo ends the sequence silently at that depth; a missing
    ''' reply shows a numbered error, 1 to 9, that names the step.
    ''' </summary>
    Private Sub SetMeterClockToComputerClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim intAvilableBytesTOread As Integer
        Dim intStartTicks As Integer
        Dim strMeterMonth As String = ""
        Dim strMeterMonth2 As String = ""
        Dim strMeterDay As String = ""
        Dim strMeterHour As String = ""
        Dim strMeterHour2 As String = ""
        Dim strMeterMinutes As String = ""
        Dim strMeterMinutes2 As String = ""
        Dim strMeterDay2 As String = ""

        Dim dateNow As Date
        dateNow = Date.Now
        ' The format strings give two zero-padded digits in 24-hour time, and Mid splits them.
        ' Example: 09:05 on 7 March gives hour "0","9", minutes "0","5", month "0","3" and day
        ' "0","7", sent in that order.
        strMeterHour = Mid(dateNow.ToString("HH"), 1, 1)
        strMeterHour2 = Mid(dateNow.ToString("HH"), 2, 1)
        strMeterMinutes = Mid(dateNow.ToString("mm"), 1, 1)
        strMeterMinutes2 = Mid(dateNow.ToString("mm"), 2, 1)
        strMeterMonth = Mid(dateNow.ToString("MM"), 1, 1)
        strMeterMonth2 = Mid(dateNow.ToString("MM"), 2, 1)
        strMeterDay = Mid(dateNow.ToString("dd"), 1, 1)
        strMeterDay2 = Mid(dateNow.ToString("dd"), 2, 1)

        Dim strSetMeterTime As String = "%"

        Dim strMeterReading As String = ""

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()
        SerialPortmeterread.Write(strSetMeterTime)
        intStartTicks = My.Computer.Clock.TickCount
        Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
            intAvilableBytesTOread = SerialPortmeterread.BytesToRead
        Loop
        ' Only complete silence counts as an error here. Whatever did arrive is still read and
        ' compared with "*", so a wrong byte stops the sequence without a message.
        If intAvilableBytesTOread = 0 Then
            MsgBox("     Meter Communication Error")
        End If
        ' The counter must be back at 0 before the next wait. Do Until tests its condition before
        ' the first poll, so a leftover 1 would end the next wait at once without reading the
        ' port.
        intAvilableBytesTOread = 0
        strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
        SerialPortmeterread.Close()
        If strMeterReading = "*" Then
            strMeterReading = ""

            ' The port is closed and reopened around each write, so each digit is its own
            ' open–write–wait–read–close cycle.
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write(strMeterHour)
            intStartTicks = My.Computer.Clock.TickCount
            Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                intAvilableBytesTOread = SerialPortmeterread.BytesToRead
            Loop
            If intAvilableBytesTOread = 0 Then
                MsgBox("Meter Communication Error 1")
            End If
            strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()
            ' The echo must equal the digit just sent. A mismatch skips every nested If below it,
            ' so nothing further is sent.
            If strMeterReading = strMeterHour Then
                intAvilableBytesTOread = 0
                strMeterReading = ""

                SerialPortmeterread.PortName = COMPORTname
                SerialPortmeterread.Open()
                ' "@" is written and the port closed straight away, with no wait for or read of
                ' any reply.
                SerialPortmeterread.Write("@")
                SerialPortmeterread.Close()

                SerialPortmeterread.PortName = COMPORTname
                SerialPortmeterread.Open()
                SerialPortmeterread.Write(strMeterHour2)
                intStartTicks = My.Computer.Clock.TickCount
                Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                    intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                Loop
                If intAvilableBytesTOread = 0 Then
                    MsgBox("Meter Communication Error 2")
                End If
                strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                SerialPortmeterread.Close()

                If strMeterReading = strMeterHour2 Then
                    intAvilableBytesTOread = 0
                    strMeterReading = ""

                    SerialPortmeterread.PortName = COMPORTname
                    SerialPortmeterread.Open()
                    SerialPortmeterread.Write("@")
                    SerialPortmeterread.Close()

                    SerialPortmeterread.PortName = COMPORTname
                    SerialPortmeterread.Open()
                    SerialPortmeterread.Write(strMeterMinutes)
                    intStartTicks = My.Computer.Clock.TickCount
                    Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                        intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                    Loop
                    If intAvilableBytesTOread = 0 Then
                        MsgBox("Meter Communication Error 3")
                    End If
                    strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                    SerialPortmeterread.Close()

                    If strMeterReading = strMeterMinutes Then
                        intAvilableBytesTOread = 0
                        strMeterReading = ""

                        SerialPortmeterread.PortName = COMPORTname
                        SerialPortmeterread.Open()
                        SerialPortmeterread.Write("@")
                        SerialPortmeterread.Close()

                        SerialPortmeterread.PortName = COMPORTname
                        SerialPortmeterread.Open()
                        SerialPortmeterread.Write(strMeterMinutes2)
                        intStartTicks = My.Computer.Clock.TickCount
                        Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                            intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                        Loop
                        If intAvilableBytesTOread = 0 Then
                            MsgBox("Meter Communication Error 4")
                        End If

                        strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                        SerialPortmeterread.Close()

                        If strMeterReading = strMeterMinutes2 Then
                            intAvilableBytesTOread = 0
                            strMeterReading = ""

                            SerialPortmeterread.PortName = COMPORTname
                            SerialPortmeterread.Open()
                            SerialPortmeterread.Write("@")
                            SerialPortmeterread.Close()

                            SerialPortmeterread.PortName = COMPORTname
                            SerialPortmeterread.Open()
                            SerialPortmeterread.Write(strMeterMonth)
                            intStartTicks = My.Computer.Clock.TickCount
                            Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                                intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                            Loop
                            If intAvilableBytesTOread = 0 Then
                                MsgBox("Meter Communication Error 5")
                            End If
                            strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                            SerialPortmeterread.Close()

                            If strMeterReading = strMeterMonth Then
                                intAvilableBytesTOread = 0
                                strMeterReading = ""

                                SerialPortmeterread.PortName = COMPORTname
                                SerialPortmeterread.Open()
                                SerialPortmeterread.Write("@")
                                SerialPortmeterread.Close()

                                SerialPortmeterread.PortName = COMPORTname
                                SerialPortmeterread.Open()
                                SerialPortmeterread.Write(strMeterMonth2)
                                intStartTicks = My.Computer.Clock.TickCount
                                Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                                    intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                                Loop
                                If intAvilableBytesTOread = 0 Then
                                    MsgBox("Meter Communication Error 6")
                                End If
                                strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                                SerialPortmeterread.Close()

                                If strMeterReading = strMeterMonth2 Then
                                    intAvilableBytesTOread = 0
                                    strMeterReading = ""

                                    SerialPortmeterread.PortName = COMPORTname
                                    SerialPortmeterread.Open()
                                    SerialPortmeterread.Write("@")
                                    SerialPortmeterread.Close()

                                    SerialPortmeterread.PortName = COMPORTname
                                    SerialPortmeterread.Open()
                                    SerialPortmeterread.Write(strMeterDay)

                                    intStartTicks = My.Computer.Clock.TickCount
                                    Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                                        intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                                    Loop
                                    If intAvilableBytesTOread = 0 Then
                                        MsgBox("Meter Communication Error 7")
                                    End If
                                    strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                                    SerialPortmeterread.Close()

                                    If strMeterReading = strMeterDay Then
                                        intAvilableBytesTOread = 0
                                        strMeterReading = ""

                                        SerialPortmeterread.PortName = COMPORTname
                                        SerialPortmeterread.Open()
                                        SerialPortmeterread.Write("@")
                                        SerialPortmeterread.Close()

                                        SerialPortmeterread.PortName = COMPORTname
                                        SerialPortmeterread.Open()
                                        SerialPortmeterread.Write(strMeterDay2)
                                        intStartTicks = My.Computer.Clock.TickCount
                                        Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                                            intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                                        Loop
                                        If intAvilableBytesTOread = 0 Then

                                            MsgBox("Meter Communication Error 8")
                                        End If
                                        strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                                        SerialPortmeterread.Close()
                                        If strMeterReading = strMeterDay2 Then
                                            intAvilableBytesTOread = 0
                                            strMeterReading = ""
                                            SerialPortmeterread.PortName = COMPORTname
                                            SerialPortmeterread.Open()
                                            SerialPortmeterread.Write("@")
                                            ' The final "@" waits up to 1000 ms for an 11-byte
                                            ' reply, and whatever text arrived is shown as the
                                            ' meter's new time and date. Only a zero count reports
                                            ' error 9, so a short reply is shown as it stands.
                                            intStartTicks = My.Computer.Clock.TickCount
                                            Do Until intAvilableBytesTOread = 11 Or My.Computer.Clock.TickCount > intStartTicks + 1000
                                                intAvilableBytesTOread = SerialPortmeterread.BytesToRead
                                            Loop

                                            If intAvilableBytesTOread = 0 Then
                                                MsgBox("Meter Communication Error 9")
                                            End If

                                            strMeterReading = strMeterReading & SerialPortmeterread.ReadExisting
                                            SerialPortmeterread.Close()
                                            MsgBox("Time and Date in meter now set to " & strMeterReading)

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
    ''' Each COM item stores its port name in the setting and the menu caption through
    ''' COMportSettings. It then probes the meter on that port, which sets blnConnected either way.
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
    ''' Persists the choice to My.Settings.COMport, which the load handler reads back. The Setup
    ''' menu caption uses the same wording the load handler uses.
    ''' </summary>
    Private Sub COMportSettings(ByVal portName As String)
        My.Settings.COMport = portName
        SelectCOMPORTToolStripMenuItem.Text = "Select COM PORT (" & portName & ")"
    End Sub
    ''' <summary>
    ''' Sends "&amp;" and waits up to 10000 ms for exactly 7 bytes, then reads two three-digit
    ''' fields by position: characters 2–4 hold the number of saved readings and 5–7 the free
    ''' spaces. If characters 2–7 are "012488", that gives 12 readings and 488 spaces. CInt throws
    ''' if those characters are not numeric.
    ''' </summary>
    Private Sub CheckDatabaseStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDatabaseStatusToolStripMenuItem.Click
        If blnConnected = True Then
            ' This local hides the field of the same name, so the status query does not touch a
            ' download's text.
            Dim strMeterData As String = ""
            Dim intAvilableBytesTOread As Integer


            Dim intStartTicks As Integer
            Dim intReadingCount As Integer
            Dim intSpaceCount As Integer

            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write("&")

            intStartTicks = My.Computer.Clock.TickCount
            Do Until intAvilableBytesTOread = 7 Or My.Computer.Clock.TickCount > intStartTicks + 10000
                intAvilableBytesTOread = SerialPortmeterread.BytesToRead
            Loop

            strMeterData = strMeterData & SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()
            If intAvilableBytesTOread <> 7 Then
                MsgBox("Communication Error -  Please check connection")
            End If
            If intAvilableBytesTOread = 7 Then
                intReadingCount = CInt(Mid(strMeterData, 2, 3))
                intSpaceCount = CInt(Mid(strMeterData, 5, 3))
                MsgBox("There are " & intReadingCount & " readings saved in the Database" & vbCr & "There are " & intSpaceCount & " Database spaces available")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Locks the download, file, setup and test-mode menus before starting the worker. That way no
    ''' second RunWorkerAsync can start while it is busy, and no file or port command runs alongside
    ''' the download. RunWorkerCompleted unlocks them.
    ''' </summary>
    Private Sub DownloadDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadDatabaseToolStripMenuItem.Click

        If blnConnected = True Then
            mnuDownload.Enabled = False
            mnuFile.Enabled = False
            mnuSetup.Enabled = False
            mnuTestMode.Enabled = False
            lblLoadingGif.Visible = True
            ProgressBar1.Visible = True
            bgWorker.RunWorkerAsync()



        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and talks to the meter in three steps: "!" must be answered with
    ''' "$", "&amp;" returns the reading count, and "]" starts the dump, which is read with ReadTo.
    ''' The locals hide the fields, so the count and text reach the UI thread only through
    ''' intDownloadCount and Me.strMeterData. The MsgBox calls here run on the worker thread and
    ''' block it until they are dismissed.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim strMeterData As String = ""
        Dim strMeterDataRest As String = ""

        Dim intAvilableBytesTOread As Integer
        Dim intStartTicks As Integer
        Dim intDatabaseCount As Integer
        Dim intSpaceCount As Integer
        Dim intDownloadTimeApprox As Integer

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        SerialPortmeterread.Open()
        SerialPortmeterread.Write("!")

        intStartTicks = My.Computer.Clock.TickCount
        Do Until intAvilableBytesTOread = 1 Or My.Computer.Clock.TickCount > intStartTicks + 1000
            intAvilableBytesTOread = SerialPortmeterread.BytesToRead
        Loop

        strMeterData = strMeterData & SerialPortmeterread.ReadExisting
        SerialPortmeterread.Close()
        ' When "$" does not come back, the rest is skipped and neither field is written, so
        ' RunWorkerCompleted works with whatever intDownloadCount and strMeterData already hold.
        If strMeterData <> "$" Then
            MsgBox("    Communication Error")
        End If

        If strMeterData = "$" Then

            strMeterData = ""

            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.Write("&")

            intStartTicks = My.Computer.Clock.TickCount
            ' When the reply was a single "$", the counter left by the "!" wait is not 7, so this
            ' loop still polls without a reset.
            Do Until intAvilableBytesTOread = 7 Or My.Computer.Clock.TickCount > intStartTicks + 10000
                intAvilableBytesTOread = SerialPortmeterread.BytesToRead
            Loop

            strMeterData = strMeterData & SerialPortmeterread.ReadExisting
            SerialPortmeterread.Close()
            If intAvilableBytesTOread <> 7 Then
                MsgBox("Communication Error -  Please check connection")
            End If
            ' Without a 7-byte reply the count stays 0, and the download still goes ahead with the
            ' minimum time estimate of 5 seconds.
            If intAvilableBytesTOread = 7 Then
                intDatabaseCount = CInt(Mid(strMeterData, 2, 3))
                intSpaceCount = CInt(Mid(strMeterData, 5, 3))
            End If
            ' The estimate is one second per ten readings plus five, used below as the read
            ' timeout. The division gives a Double, which VB rounds to even when storing it in an
            ' Integer. Example: 125 readings give 12.5 → 12, plus 5 = 17 s and a ReadTimeout of
            ' 17000 ms; 135 readings give 13.5 → 14, so 19 s.
            intDownloadTimeApprox = intDatabaseCount / 10
            intDownloadTimeApprox = intDownloadTimeApprox + 5
            ' Kept for RunWorkerCompleted, which accepts the download only if verifyDownload
            ' counts the same number of lines.
            intDownloadCount = intDatabaseCount
            MsgBox("The Computer is about to download the data from the Meter Database" & vbCr & "There are " & intDatabaseCount & " Data readings in the Database. This will take approximately " & intDownloadTimeApprox & " Seconds")
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
            SerialPortmeterread.ReadTimeout = intDownloadTimeApprox * 1000

            SerialPortmeterread.Write("]")


            ' Two ReadTo calls take the text up to the first and then the second ";". The ";"
            ' delimiters are not kept, and the two parts are joined below. ReadTo waits until the
            ' delimiter arrives or the estimate above runs out, when it throws TimeoutException and
            ' RunWorkerCompleted reports the error.
            strMeterData = SerialPortmeterread.ReadTo(";")
            strMeterDataRest = SerialPortmeterread.ReadTo(";")
            SerialPortmeterread.Close()
            strMeterData = strMeterData & strMeterDataRest
            ' Me. is needed here because the local of the same name hides the field.
            Me.strMeterData = strMeterData

        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the worker ends, whether or not the worker threw. It first
    ''' restores the menus and progress display and enables the print buttons. Then a worker
    ''' exception is shown; a line count equal to the reported count loads the data; anything else
    ''' is reported as corrupted.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim intdownloadvalid As Integer
        Dim strsplit() As String

        lblLoadingGif.Visible = False
        ProgressBar1.Visible = False
        btnPreview.Enabled = True
        btnPrintReading.Enabled = True
        mnuDownload.Enabled = True
        mnuFile.Enabled = True
        mnuSetup.Enabled = True
        mnuTestMode.Enabled = True
        ' The split and verifyDownload run before e.Error is checked, on whatever the field holds
        ' at that point.
        strsplit = Split(strMeterData, vbNewLine)
        intdownloadvalid = verifyDownload(strMeterData)
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "  Communication Error")
        ElseIf intDownloadCount = intdownloadvalid Then
            If strMeterData <> "" Then
                MsgBox("Database has been successfully downloaded", MsgBoxStyle.Information)
                ' strsplit must have at least four elements here, or the index throws. When the
                ' fourth line is "END", the text is not loaded and blnDataDownload is cleared,
                ' although the success message has already been shown.
                If strsplit(3) <> "END" Then
                    MainDisplay1.loadMeterData(strMeterData)
                    ' Loading marks the data as an unsaved download, so Open and closing will
                    ' offer Save As.
                    blnDataDownload = True
                    blnSaveChanges = False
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
    ''' Counts the lines after the first "START" line up to the first "END" line, splitting on
    ''' vbNewLine. For "START","A","B","END" it returns 2. Lines before "START" are not counted, an
    ''' "END" before any "START" gives 0, and with no "END" every line after "START" counts,
    ''' trailing empty ones included. It is declared As Object, and the caller's Integer variable
    ''' converts the count back.
    ''' </summary>
    Private Function verifyDownload(ByVal strMeterData As String) As Object
        Dim strSplit() As String
        Dim intStartCount As Integer = 0
        Dim blnStartedDownload As Boolean = False


        strSplit = Split(strMeterData, vbNewLine)
        For i = 0 To strSplit.Length - 1
            ' END is tested first, so the END line itself is never counted.
            If strSplit(i) = "END" Then
                Exit For
            ElseIf blnStartedDownload = True Then
                intStartCount = intStartCount + 1
            End If
            ' START is checked after the counting step, so the START line that begins the count is
            ' not counted.
            If strSplit(i) = "START" Then
                blnStartedDownload = True
            End If
        Next

        Return (intStartCount)


    End Function
    ''' <summary>
    ''' Fixes the UI thread's culture to en-US, so CInt and number and date formatting on this
    ''' thread follow US rules whatever the PC is set to. It passes the saved user details to
    ''' MainDisplay1, wires the apply button to clear blnSaveChanges and restores the last COM port.
    ''' No probe runs here, so blnConnected stays False until one is made.
    ''' </summary>
    Private Sub SYRINEXMeterProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Text = "  SYRINEX Reporter v7.12"

        MainDisplay1.loadUserInformation(My.Settings.companyName, My.Settings.companyPhone, My.Settings.userName)
        AddHandler MainDisplay1.btnApplyParameters.Click, AddressOf MainDisplay1_ApplyParameters
        Try
            COMPORTname = My.Settings.COMport
            ' An empty setting leaves COMPORTname empty and the menu caption unchanged.
            If My.Settings.COMport <> "" Then
                SelectCOMPORTToolStripMenuItem.Text = "Select COM PORT (" & COMPORTname & ")"
            Else

            End If

        Catch ex As Exception
            MsgBox("COM Ports not available!   ", MsgBoxStyle.Exclamation, "  COM Port Error")
        End Try

    End Sub

    ''' <summary>
    ''' Prints RichTextBox1's text across as many pages as it needs. The Static counter keeps how
    ''' many characters earlier pages used, and each page draws from the next character on, since
    ''' Mid is 1-based. Example: with 5000 characters and 3000 fitting on page one, the counter is
    ''' left at 3000 and page two starts at character 3001. If the remaining 2000 fit, the counter
    ''' reaches 5000, HasMorePages turns False and the counter is reset for the next print job.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Static globalCharFilledCount As Integer

        Dim stringToPrint As String = RichTextBox1.Text

        Dim printFont As Font = New Font("Arial", 10)
        Dim ps As Printing.PageSettings = PrintDocument1.DefaultPageSettings ''Obtenemos la configuración de la página actual.
        ' The usable height and width in hundredths of an inch. Example: Letter is 850 x 1100 with
        ' 100 margins, giving 1100-200-20 = 880 high and 850-200-10 = 640 wide.
        Dim printHeight As Integer = ps.PaperSize.Height - ps.Margins.Top - ps.Margins.Bottom - 20
        Dim printWidth As Integer = ps.PaperSize.Width - ps.Margins.Left - ps.Margins.Right - 10
        Dim leftMargin As Integer = ps.Margins.Left
        Dim topMargin As Integer = ps.Margins.Top

        ' PaperSize keeps its portrait dimensions in landscape, so the usable height and width are
        ' swapped here.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim temp As Integer
            temp = printHeight
            printHeight = printWidth
            printWidth = temp
        End If

        Dim textBoxBounds As New RectangleF(CSng(leftMargin), CSng(topMargin), CSng(printWidth), CSng(printHeight))

        Dim format As New StringFormat()
        ' Tab stops fall every 100 units, which is one inch in the printer's default
        ' hundredths-of-an-inch unit.
        format.SetTabStops(0, New Single() {100.0F, 100.0F, 100.0F, 100.0F, 100.0F})

        Dim charFitted As Integer
        Dim linesFilled As Integer

        ' MeasureString, given the same area size and format, reports how many characters
        ' DrawString fits on this page, and that number advances the counter.
        e.Graphics.MeasureString(Mid(stringToPrint, (globalCharFilledCount + 1)), printFont, New SizeF(CSng(printWidth), CSng(printHeight)), format, charFitted, linesFilled)
        e.Graphics.DrawString(Mid(stringToPrint, (globalCharFilledCount + 1)), printFont, Brushes.Black, textBoxBounds, format)
        globalCharFilledCount = globalCharFilledCount + charFitted

        If globalCharFilledCount < RichTextBox1.Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            globalCharFilledCount = 0
        End If

    End Sub

    ''' <summary>
    ''' On each text change, reapplies tab stops at 100-pixel steps to the current selection and
    ''' lets the box accept the Tab key.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

        Dim tabStops() As Integer = {100, 200, 300, 400, 500}
        RichTextBox1.AcceptsTab = True
        RichTextBox1.SelectionTabs = tabStops

    End Sub
    ''' <summary>
    ''' Probes the meter on COMPORTname: "!" must be answered with exactly "$" within about 1000 ms.
    ''' It sets blnConnected either way and shows the result; a port that cannot be opened counts as
    ''' not connected.
    ''' </summary>
    Private Sub CheckIfMeterIsConnected()
        Dim strData As String = ""
        Dim avail As Integer
        Dim startTicks As Integer

        Try
            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            blnConnected = False
            Exit Sub

        End Try


        SerialPortmeterread.Write("!")
        startTicks = My.Computer.Clock.TickCount


        ' Waits for a single byte; a reply that arrives after the window is read as empty.
        Do Until avail = 1 Or My.Computer.Clock.TickCount > startTicks + 1000
            avail = SerialPortmeterread.BytesToRead
        Loop
        strData = strData & SerialPortmeterread.ReadExisting
        If strData = "$" Then
            MsgBox("          Meter is connected")
            blnConnected = True
        End If

        If strData <> "$" Then
            MsgBox("          Communication Error")
            blnConnected = False

        End If

        SerialPortmeterread.Close()

    End Sub
    ''' <summary>
    ''' Scans the system's serial ports from last to first and keeps in COMPORTname the first port
    ''' whose reply to "!" is "$". Example: with COM1, COM3 and COM4 listed, COM4 is tried first,
    ''' then COM3, then COM1. blnConnected is set True up front and cleared only when no port exists
    ''' or none answers. Each call appends the port names to ListBox1, so repeated calls scan a list
    ''' that still holds earlier entries.
    ''' </summary>
    Public Sub Setserialport()
        blnConnected = True
        Dim openError As Integer = 0
        Dim strReply As String
        Dim intLastPort As Integer
        intLastPort = 0

        For Each thisport As String In My.Computer.Ports.SerialPortNames
            ListBox1.Items.Add(thisport)
        Next


        intLastPort = ListBox1.Items.Count
        intLastPort = intLastPort - 1
        If intLastPort < 0 Then
            MsgBox("COM Ports not available!   ", MsgBoxStyle.Exclamation, "  COM Port Error")
            blnConnected = False
            Return
        End If

        COMPORTname = ListBox1.Items(intLastPort)

        ' This open only checks that the port can be opened; CheckMeter closes and reopens it
        ' itself. A port that fails to open is skipped without a message.
        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname

        Try
            SerialPortmeterread.Open()

        Catch ex As Exception
            openError = 1

        End Try
        If openError = 0 Then

            strReply = CheckMeter()

            If strReply = "$" Then
                MsgBox("        Meter is connected")
                Return


            End If

        End If

        ' The last port was already tried above, so the loop starts one index lower.
        intLastPort = intLastPort - 1
        Do While intLastPort >= 0

            COMPORTname = ListBox1.Items(intLastPort)

            SerialPortmeterread.Close()
            SerialPortmeterread.PortName = COMPORTname
            openError = 0
            Try
                SerialPortmeterread.Open()

            Catch ex As Exception
                openError = 1

            End Try
            If openError = 0 Then

                strReply = CheckMeter()

                If strReply = "$" Then
                    MsgBox("       Meter is connected")
                    Return

                End If
            End If
            intLastPort = intLastPort - 1
        Loop
        ' The loop ends when every port has failed (with a single port it never runs).
        MsgBox("      Communication Error. Please check the meter connection and that the ComPort setting is correct." & vbCr & "Once the ComPort setting and the meter connection is verified, re-select the correct ComPort under the Setup menu.")
        blnConnected = False

    End Sub
    ''' <summary>
    ''' Sends "!" on COMPORTname and returns whatever arrived within about 1000 ms, closing the port
    ''' afterwards. If the port cannot be opened, it shows a message and returns the empty string,
    ''' which callers treat like any other reply that is not "$".
    ''' </summary>
    Private Function CheckMeter() As String
        Dim intOpenFail As Integer = 0
        Dim strmeterdata As String = ""
        Dim avail As Integer
        Dim startTicks As Integer


        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        'Opens the serial port.
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            intOpenFail = 1
        End Try

        If intOpenFail = 1 Then
            MsgBox("COMport Error")
            Return (strmeterdata)
        End If
        SerialPortmeterread.Write("!")
        startTicks = My.Computer.Clock.TickCount

        Do Until avail = 1 Or My.Computer.Clock.TickCount > startTicks + 1000
            avail = SerialPortmeterread.BytesToRead
        Loop
        strmeterdata = strmeterdata & SerialPortmeterread.ReadExisting
        SerialPortmeterread.Close()

        Return (strmeterdata)

    End Function


    ''' <summary>
    ''' Sends "(" and waits up to 1000 ms for exactly 15 bytes, so a shorter reply is read only
    ''' after the full wait. No bytes at all is a communication error, a lone "~" means the meter is
    ''' not in test mode, and anything else is shown as the meter data.
    ''' </summary>
    Private Sub MeterdataOutput()
        Dim availableBytesToRead As Integer
        Dim startTicks As Integer

        Dim strmeterdata As String = ""

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        'Opens the serial port.
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try

        SerialPortmeterread.Write("(")
        startTicks = My.Computer.Clock.TickCount
        Do Until availableBytesToRead = 15 Or My.Computer.Clock.TickCount > startTicks + 1000
            availableBytesToRead = SerialPortmeterread.BytesToRead
        Loop
        If availableBytesToRead = 0 Then
            MsgBox("     Communication Error")
        Else
            strmeterdata = strmeterdata & SerialPortmeterread.ReadExisting
            If strmeterdata = "~" Then
                MsgBox("  Make sure the Meter is in Test Mode")
            Else
                MsgBox("Meter Data " & strmeterdata)
            End If
        End If

        SerialPortmeterread.Close()

    End Sub
    ''' <summary>
    ''' Sends ")" and expects one byte: "[" confirms the wavelength change, nothing at all is a
    ''' communication error, and any other byte is taken as the meter not being in test mode.
    ''' </summary>
    Private Sub CHANGEwavelength()

        Dim availableBytesToRead As Integer
        Dim startTicks As Integer
        Dim strmeterdata As String = ""

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        'Opens the serial port.
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try


        SerialPortmeterread.Write(")")
        startTicks = My.Computer.Clock.TickCount
        Do Until availableBytesToRead = 1 Or My.Computer.Clock.TickCount > startTicks + 1000
            availableBytesToRead = SerialPortmeterread.BytesToRead
        Loop

        strmeterdata = strmeterdata & SerialPortmeterread.ReadExisting
        If strmeterdata = "" Then
            MsgBox("          Communication Error")

        ElseIf strmeterdata = "[" Then
            MsgBox("          Wavelength has been changed")

        Else
            MsgBox("  Make sure the Meter is in Test Mode")
        End If
        SerialPortmeterread.Close()

    End Sub
    ''' <summary>
    ''' Same exchange as CHANGEwavelength but with "*", where a "]" reply confirms the change of
    ''' unit.
    ''' </summary>
    Private Sub CHANGEmode()

        Dim availableBytesToRead As Integer
        Dim startTicks As Integer
        Dim strmeterdata As String = ""

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        'Opens the serial port.
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try


        SerialPortmeterread.Write("*")
        startTicks = My.Computer.Clock.TickCount
        Do Until availableBytesToRead = 1 Or My.Computer.Clock.TickCount > startTicks + 1000
            availableBytesToRead = SerialPortmeterread.BytesToRead
        Loop

        strmeterdata = strmeterdata & SerialPortmeterread.ReadExisting
        If strmeterdata = "" Then
            MsgBox("          Communication Error")

        ElseIf strmeterdata = "]" Then
            MsgBox("          Unit of Measurement has been changed")

        Else

            MsgBox("  Make sure the Meter is in Test Mode")
        End If
        SerialPortmeterread.Close()

    End Sub
    ''' <summary>
    ''' Sends "+" and expects one byte: "{" reports the zeroing and "}" reports the meter not being
    ''' in DB mode. No reply is a communication error, and anything else means the meter is not in
    ''' test mode.
    ''' </summary>
    Private Sub ZEROoutMODE()
        Dim availableBytesToRead As Integer
        Dim startTicks As Integer
        Dim strmeterdata As String = ""

        SerialPortmeterread.Close()
        SerialPortmeterread.PortName = COMPORTname
        'Opens the serial port.
        Try
            SerialPortmeterread.Open()
        Catch ex As Exception
            MsgBox("     Communication Error")
            Exit Sub
        End Try

        SerialPortmeterread.Write("+")
        startTicks = My.Computer.Clock.TickCount

        Do Until availableBytesToRead = 1 Or My.Computer.Clock.TickCount > startTicks + 1000
            availableBytesToRead = SerialPortmeterread.BytesToRead
        Loop

        strmeterdata = strmeterdata & SerialPortmeterread.ReadExisting
        If strmeterdata = "" Then
            MsgBox("          Communication Error")

        ElseIf strmeterdata = "{" Then
            MsgBox("          Wavelength has been zeroed out")

        ElseIf strmeterdata = "}" Then
            MsgBox("          Not in DB Mode")


        Else
            MsgBox("  Make sure the Meter is in Test Mode")
        End If
        SerialPortmeterread.Close()
    End Sub
    ''' <summary>
    ''' These four test-mode items silently do nothing until a probe has set blnConnected.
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
    ''' <summary>
    ''' Reloads the user details from My.Settings after the dialog closes, so anything the dialog
    ''' stored there reaches MainDisplay1 and the printed header.
    ''' </summary>
    Private Sub UserInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserInformationToolStripMenuItem.Click
        frmUserInfo.ShowDialog()
        MainDisplay1.loadUserInformation(My.Settings.companyName, My.Settings.companyPhone, My.Settings.userName)
    End Sub
    ''' <summary>
    ''' Builds a fresh PrintDocument for each print or preview, drawn by Print_SinglePage. It does
    ''' not share the page settings that the page setup dialog stores on PrintDocument1.
    ''' </summary>
    Private Function PreparePrintDocument() As System.Drawing.Printing.PrintDocument

        Dim pDoc As New Printing.PrintDocument
        AddHandler pDoc.PrintPage, AddressOf Print_SinglePage

        'add handler for pDoc.PrintPage     
        Return pDoc
        '''End of function- by returning the pDoc variable the 
        '''pDoc object becomes an instance of the PrintDocument object.

    End Function
    ''' <summary>
    ''' Lays out the report on one page at fixed positions, in the printer's default hundredths of
    ''' an inch. The title and subtitle go at the top and the user details from y 140. Then come
    ''' "Meter Reading" at 290, fiber parameters at 520 and test results at 720, each body 50 below
    ''' its heading, with 5-high rules at 270, 500 and 700. Text longer than its section is not
    ''' moved or carried to another page, since HasMorePages is set False.
    ''' </summary>
    Private Sub Print_SinglePage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim regularFont As New Font("Microsoft Sans Serif", 10)
        Dim subFont As New Font("Microsoft Sans Serif", 14, FontStyle.Bold)

        Dim strFiberParameters As String
        Dim strTestRsults As String
        Dim intHeadingX As Integer = 60
        Dim intLineHeight As Integer = 5
        Dim intTextX As Integer = 80


        Dim titleFont As New Font("Microsoft Sans Serif", 18, FontStyle.Bold)
        e.Graphics.DrawString("Northwind Optics", _
        titleFont, Brushes.Black, 50, 70)

        Dim subTitleFont As New Font("Microsoft Sans Serif", 14, FontStyle.Regular)
        e.Graphics.DrawString("Cable Plant Reporter", subTitleFont, Brushes.Black, 400, 76)

        'Print user information on page
        Dim strUserInfo As String = MainDisplay1.printUserInformation()
        e.Graphics.DrawString(strUserInfo, _
            regularFont, Brushes.Black, 70, 140)
        ' The rule runs from x 30 and is 120 units narrower than the page. A Letter page at 850
        ' wide gives a 730-wide rule.
        e.Graphics.DrawRectangle(Pens.Black, _
                New Rectangle(30, 270, e.PageBounds.Width - 120, intLineHeight))


        'Print Read parameters on page
        e.Graphics.DrawString("Meter Reading", subFont, Brushes.Black, intHeadingX, 290)

        Dim strMeterReading As String = MainDisplay1.printMeterReading()

        e.Graphics.DrawString(strMeterReading, _
            regularFont, Brushes.Black, intTextX, 340)
        e.Graphics.DrawRectangle(Pens.Black, _
            New Rectangle(30, 500, e.PageBounds.Width - 120, intLineHeight))
        'Print Fiber parameters on page
        e.Graphics.DrawString("Fiber Parametes", subFont, Brushes.Black, intHeadingX, 520)

        strFiberParameters = MainDisplay1.printFiberParameters()

        e.Graphics.DrawString(strFiberParameters, _
            regularFont, Brushes.Black, intTextX, 570)
        e.Graphics.DrawRectangle(Pens.Black, _
      New Rectangle(30, 700, e.PageBounds.Width - 120, intLineHeight))

        e.Graphics.DrawString("Fiber Test Results", subFont, Brushes.Black, intHeadingX, 720)
        'print test results on page

        strTestRsults = MainDisplay1.printTestResults()

        e.Graphics.DrawString(strTestRsults, _
            regularFont, Brushes.Black, intTextX, 770)

        ' The fonts are disposed only after the last DrawString that uses them.
        e.HasMorePages = False
        regularFont.Dispose()
        subFont.Dispose()
        titleFont.Dispose()
        subTitleFont.Dispose()

    End Sub
    ''' <summary>
    ''' Prints with the new document's default printer settings and no dialog; printer errors are
    ''' shown in a message instead of propagating.
    ''' </summary>
    Private Sub btnPrintReading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReading.Click
        Dim pDoc As Printing.PrintDocument = PreparePrintDocument()
        Try
            pDoc.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "  Printer Error")
        End Try

    End Sub
    ''' <summary>
    ''' Shows a maximized preview of a freshly built report document.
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
End Class
