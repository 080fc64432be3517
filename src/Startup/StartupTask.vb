' Holds a startup task's progress values. The constructor runs the shared bootstrap first, then
' zeroes the counters and blanks the text fields, leaving Tag as Nothing.
Namespace Startup
    Partial Friend Class StartupTask
#Region "变量定义"
        Public Elapsed, Position As Long
        Public Title, Message, Status, Tag As Object
#End Region

        Public Sub New()
            Initialize()
            osz(Me)
            Elapsed = 0
            Title = ""
            Position = 0
            Message = ""
            Status = ""
        End Sub

        Friend Shared Sub Initialize()
            Runtime2.Bootstrapper.acdy()
        End Sub
    End Class
End Namespace
