' Holds a revision number starting at 0 and an empty label; construction bootstraps the runtime,
' then initializes the instance.
Namespace Sessions
    Partial Friend Class SessionState

        Public Revision As Int64 = 0
        Public Label As Object = ""

        Public Sub New()
            SessionState.InitializeRuntime()
            SessionState.InitializeInstance(Me)
        End Sub

        Friend Shared Sub InitializeRuntime()
            Runtime2.Bootstrapper.acdy()
        End Sub

    End Class
End Namespace
