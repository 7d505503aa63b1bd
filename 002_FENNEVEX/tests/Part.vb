''' <summary>What the tests shared by both programs need to know of this one.</summary>
Friend Module Part
    Public Const Title As String = "SYRINEX Reporter v7.07"
End Module
