' Holds a sequence counter and an untyped tag, starting at zero and empty.
Namespace App.State3
Class SessionState
    Public Sequence As Long
    Public Tag
    Sub New()
        Sequence = 0
        Tag = ""
    End Sub
End Class
End Namespace
