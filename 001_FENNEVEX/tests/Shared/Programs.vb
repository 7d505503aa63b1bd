Imports System.IO

''' <summary>
''' Test helpers shared by both parts' tests: start the program of the test project as a user does,
''' and run the meter stand-in beside it.
''' </summary>
Public Module Programs

    ''' <summary>Starts the program through My.MyApplication.Main with these settings stored first.</summary>
    Public Function Start(Optional port As String = "", Optional company As String = "Acme Fiber",
                          Optional phone As String = "555-0100", Optional user As String = "Dana Tester") As ProgramDriver
        Return New ProgramDriver(AddressOf FENNEVEX.My.MyApplication.Main,
                                 Sub()
                                     FENNEVEX.My.MySettings.Default.companyName = company
                                     FENNEVEX.My.MySettings.Default.companyPhone = phone
                                     FENNEVEX.My.MySettings.Default.userName = user
                                     FENNEVEX.My.MySettings.Default.COMport = port
                                 End Sub)
    End Function

    Public Function Window(program As ProgramDriver) As MainWindow
        Return DirectCast(program.Main, MainWindow)
    End Function

    ''' <summary>Setup > Select COM PORT > the port, and the message that follows.</summary>
    Public Function SelectPort(program As ProgramDriver, port As String) As String
        Dim item = Window(program).SelectCOMPORTToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = port)
        Return MenuMessage(program, item)
    End Function

    ''' <summary>Starts the program and selects the port of a meter stand-in, which connects it.</summary>
    Public Function StartConnected(Optional port As String = "COM3") As ProgramDriver
        Dim program = Start()
        Assert.Equal("Meter is connected", SelectPort(program, port))
        Return program
    End Function

    ''' <summary>Download Data > Download Database, answering its two messages; returns the last.</summary>
    Public Function Download(program As ProgramDriver) As String
        Dim click = program.Press(AddressOf Window(program).DownloadDatabaseToolStripMenuItem.PerformClick)
        Assert.StartsWith("The Computer is about to download", program.AnswerMessage())
        Dim result = program.AnswerMessage()
        program.Finish(click)
        Return result
    End Function

    ''' <summary>Starts the program connected to a meter stand-in and downloads its readings.</summary>
    Public Function StartWithReadings() As ProgramDriver
        Dim program = StartConnected()
        Assert.Equal("Database has been successfully downloaded", Download(program))
        Return program
    End Function

    ''' <summary>Reading 1 gets SM - Outdoor, user fiber ID F-17 and job JOB42; reading 2 is deleted.</summary>
    Public Sub EditReadingOneAndDeleteTwo(program As ProgramDriver)
        Dim display = Window(program).MainDisplay1
        program.Run(Sub()
                        display.btnFiberType.PerformClick()
                        display.cboFiberType.SelectedItem = "SM - Outdoor"
                        display.txtUserFiberID.Text = "F-17"
                        display.txtJobID.Text = "JOB42"
                        display.btnApplyParameters.PerformClick()
                        display.btnNext.PerformClick()
                        display.btnDelete.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>A path for a reading file that does not exist yet.</summary>
    Public Function NewFile() As String
        Return Path.Combine(Path.GetTempPath(), "fennevex-" & Guid.NewGuid().ToString("N") & ".SYRINEX")
    End Function

    ''' <summary>Saves the readings to a new file through the File menu, opens that file again and returns it.</summary>
    Public Function SaveAndOpenAgain(program As ProgramDriver) As String
        Dim file = NewFile()
        ChooseFrom(program, Part.SaveAsItem(Window(program)), Window(program).SaveFileDialog1, file)
        ChooseFrom(program, Part.OpenItem(Window(program)), Window(program).OpenFileDialog1, file)
        Return file
    End Function

    ''' <summary>Clicks a File menu item and answers its open or save dialog with the file.</summary>
    Public Sub ChooseFrom(program As ProgramDriver, item As ToolStripItem, dialog As FileDialog, file As String)
        Dim click = program.Press(AddressOf item.PerformClick)
        program.ChooseFile(dialog, file)
        program.Finish(click)
    End Sub

    ''' <summary>Clicks a menu item and returns the text of the message box it shows.</summary>
    Public Function MenuMessage(program As ProgramDriver, item As ToolStripItem) As String
        Dim click = program.Press(AddressOf item.PerformClick)
        Dim text = program.AnswerMessage()
        program.Finish(click)
        Return text
    End Function
End Module

''' <summary>The meter stand-in (stubs/meter/meter.py) on a port in the folder the tests run in.</summary>
Public NotInheritable Class MeterStandIn
    Implements IDisposable

    Private ReadOnly meter As Process
    Private ReadOnly link As String

    Public Shared ReadOnly Property Root As String
        Get
            Dim folder = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until Directory.Exists(Path.Combine(folder.FullName, "stubs", "meter"))
                folder = folder.Parent
            Loop
            Return folder.FullName
        End Get
    End Property

    Public Sub New(Optional port As String = "COM3", Optional options As String = "")
        link = Path.Combine(Environment.CurrentDirectory, port)
        Dim script = Path.Combine(Root, "stubs", "meter", "meter.py")
        meter = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" --port {1} --dir ""{2}"" {3}", script, port, Environment.CurrentDirectory, options)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' The stand-in prints one line once the port is linked.
        meter.StandardOutput.ReadLine()
    End Sub

    ''' <summary>Writes a database file in the meter's format.</summary>
    Public Shared Function Database(model As String, ParamArray readings As String()) As String
        Dim file = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, DatabaseText(model, readings))
        Return file
    End Function

    ''' <summary>The database as the meter sends it: model, calibration date, START, readings, END.</summary>
    Public Shared Function DatabaseText(model As String, ParamArray readings As String()) As String
        Return String.Join(vbCrLf, {model, "151223", "START"}.Concat(readings).Concat({"END"}))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        meter.Kill()
        meter.WaitForExit()
        ' Killed, the stand-in leaves its link behind; Delete does nothing when there is none.
        System.IO.File.Delete(link)
    End Sub
End Class
