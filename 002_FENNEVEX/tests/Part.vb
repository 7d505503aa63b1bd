''' <summary>What the tests shared by both programs need to know of this one.</summary>
Friend Module Part
    ''' <summary>Reading 1 as this program saves it after EditReadingOneAndDeleteTwo.</summary>
    Public Const SavedReadingOne As String = "1^-2.35^dB^1310^09:12^DEC.05.23^2^1^2000^^SM - Outdoor^F-17^JOB42^PASS^N/A^2.8 dB^0.45 dB^True^" & vbCrLf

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
