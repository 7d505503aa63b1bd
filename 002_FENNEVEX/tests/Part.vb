''' <summary>What the tests shared by both programs need to know of this one.</summary>
Friend Module Part
    Public Const Title As String = "SYRINEX Reporter v7.07"

    ''' <summary>File > Open File.</summary>
    Public Function OpenItem(form As MainWindow) As ToolStripMenuItem
        Return form.OpenFileToolStripMenuItem
    End Function

    ''' <summary>The File menu item that asks for a file name to save to.</summary>
    Public Function SaveAsItem(form As MainWindow) As ToolStripMenuItem
        Return form.SaveFileToolStripMenuItem
    End Function
End Module
