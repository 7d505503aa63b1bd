Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper, shared by both parts' tests. Starts a program through its own Main on one UI
''' thread (kept for the whole run, so My.Application and the settings' auto-save are those of a
''' real start), acts on its forms there, and answers the message boxes and file dialogs it opens.
''' Every wait is bounded, so a dialog nobody expected fails the test instead of hanging it.
''' </summary>
Public NotInheritable Class ProgramDriver
    Implements IDisposable

    Private Const Patience As Integer = 15000
    Private Shared ReadOnly jobs As New BlockingCollection(Of Action)
    Private Shared uiThread As Thread
    Private ReadOnly finished As New ManualResetEventSlim(False)
    Public ReadOnly Main As Form

    Public Sub New(startProgram As Action(Of String()), Optional beforeStart As Action = Nothing)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each job In jobs.GetConsumingEnumerable()
                                          job()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim before = OpenForms()
        jobs.Add(Sub()
                     Try
                         If beforeStart IsNot Nothing Then beforeStart()
                         startProgram(New String() {})
                     Finally
                         finished.Set()
                     End Try
                 End Sub)
        Main = WaitFor(Function() OpenForms().FirstOrDefault(Function(f) Not before.Contains(f) AndAlso f.Visible), "the main window")
    End Sub

    Private Shared Function OpenForms() As List(Of Form)
        Do
            Try
                Return Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As InvalidOperationException
                ' The UI thread changed the list while it was read; read it again.
            End Try
        Loop
    End Function

    Public Shared Function WaitFor(Of T As Class)(probe As Func(Of T), what As String, Optional timeout As Integer = Patience) As T
        Dim deadline = Environment.TickCount + timeout
        Do
            Dim found = probe()
            If found IsNot Nothing Then Return found
            If Environment.TickCount > deadline Then Throw New TimeoutException("No " & what & " within " & timeout & " ms")
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>Runs an action on the UI thread and waits for it. Every call into the forms goes
    ''' through the main window: a form's own Invoke runs the call on the calling thread under Mono
    ''' when that form has no handle (yet or any more).</summary>
    Public Sub Run(action As Action)
        Finish(Press(action))
    End Sub

    Public Function [Get](Of T)(read As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = read())
        Return result
    End Function

    ''' <summary>Starts an action on the UI thread without waiting: it may open a modal dialog.</summary>
    Public Function Press(action As Action) As IAsyncResult
        Return Main.BeginInvoke(action)
    End Function

    ''' <summary>Waits for a pressed action to return, after its dialogs are answered.</summary>
    Public Sub Finish(pending As IAsyncResult)
        If Not pending.AsyncWaitHandle.WaitOne(Patience) Then Throw New TimeoutException("The action did not return, a dialog is still open?")
        Main.EndInvoke(pending)
    End Sub

    ''' <summary>The newest dialog on screen, a message box or any other form but the main window.</summary>
    Public Function Dialog(Optional timeout As Integer = Patience) As Form
        Return Dialog(Of Form)(timeout)
    End Function

    ''' <summary>The newest dialog of this type on screen (Print Preview shows a printing box first).</summary>
    Public Function Dialog(Of T As Form)(Optional timeout As Integer = Patience) As T
        Return WaitFor(Function() OpenForms().OfType(Of T)().LastOrDefault(Function(f) f IsNot Main AndAlso Not f.IsDisposed AndAlso f.Visible), "dialog", timeout)
    End Function

    ''' <summary>The title of the last message box answered.</summary>
    Public Property LastCaption As String

    ''' <summary>Waits for a message box, closes it with the given answer and returns its text.</summary>
    Public Function AnswerMessage(Optional answer As DialogResult = DialogResult.OK) As String
        Dim box = Dialog()
        Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        LastCaption = box.Text.Trim()
        Close(box, answer)
        Return text.Trim()
    End Function

    ''' <summary>Types text into a box as key presses (WM_CHAR), so its KeyPress handler sees each one.</summary>
    Public Sub TypeText(box As TextBoxBase, text As String)
        Dim wndProc = GetType(TextBoxBase).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Run(Sub()
                box.SelectionStart = box.TextLength
                For Each c In text
                    wndProc.Invoke(box, New Object() {Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
                Next
            End Sub)
    End Sub

    Public Sub Close(form As Form, answer As DialogResult)
        Run(Sub() form.DialogResult = answer)
        WaitFor(Function() If(form.Visible AndAlso Not form.IsDisposed, Nothing, form), "closing of " & form.Text)
    End Sub

    ''' <summary>Answers an open or save dialog of the program by typing a path and pressing its button.</summary>
    Public Sub ChooseFile(fileDialog As FileDialog, path As String)
        Dim box = Dialog()
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fileDialog)
        Dim nameBox = DirectCast(field("fileNameComboBox"), ComboBox)
        Dim okButton = DirectCast(field("openSaveButton"), Button)
        Run(Sub()
                nameBox.Text = path
                okButton.PerformClick()
            End Sub)
        WaitFor(Function() If(box.Visible, Nothing, box), "closing of the file dialog")
    End Sub

    ''' <summary>Closes the main window, answering No or Cancel to whatever it asks on the way.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Main.IsDisposed Then Press(AddressOf Main.Close)
        Dim deadline = Environment.TickCount + Patience
        Do Until finished.Wait(100)
            If Environment.TickCount > deadline Then
                ' Ends what is left of the program, so that one failure does not hold up the tests after it.
                If Not Main.IsDisposed Then Press(AddressOf Application.ExitThread)
                finished.Wait(Patience)
                Throw New TimeoutException("The program did not close: " & String.Join(", ", OpenForms().Select(Function(f) f.GetType().Name & "/" & f.Visible & "/" & f.IsDisposed)) & " main " & Main.IsDisposed & " " & Main.Visible)
            End If
            Dim box = OpenForms().LastOrDefault(Function(f) f IsNot Main AndAlso f.Visible)
            If box IsNot Nothing Then
                Run(Sub() If Not box.IsDisposed Then box.DialogResult = If(box.GetType().Name = "MessageBoxForm", DialogResult.No, DialogResult.Cancel))
            End If
        Loop
    End Sub
End Class
