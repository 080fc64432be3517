' Stand-in for the start-up and per-instance hooks that the hiding machinery calls. The real ones
' are not in the source; these do nothing.
Namespace Runtime2
    Friend Class Bootstrapper
        Public Shared Sub acdy()
        End Sub

        Public Shared Sub Initialize()
        End Sub
    End Class
End Namespace

' The per-instance hooks that constructors call with Me, bare, so they stand in a global module.
Friend Module InstanceHooks
    Public Sub osz(ByVal instance As Object)
    End Sub
    Public Sub rdk(ByVal instance As Object)
    End Sub
    Public Sub oki(ByVal instance As Object)
    End Sub
    Public Sub ote(ByVal instance As Object)
    End Sub
    Public Sub runSet(ByVal instance As Object)
    End Sub
    Public Sub SET_IS_DEBUG(ByVal instance As Object)
    End Sub
    Public Sub RegisterInstance(ByVal instance As Object)
    End Sub
    Public Sub ApplyBaseStyle(ByVal instance As Object)
    End Sub
    Public Sub RegisterForm(ByVal instance As Object)
    End Sub
    Public Sub Initialize(ByVal instance As Object)
    End Sub
    Public Sub InitializeMyCOntrol(ByVal instance As Object)
    End Sub
    Public Sub InitializeSplitter(ByVal instance As Object)
    End Sub
    Public Sub InitializeControl(ByVal instance As Object)
    End Sub
    Public Sub ApplyDefaults(ByVal instance As Object)
    End Sub
End Module

' Sessions.SessionState calls its hook through its own class name, so the hook stands in the
' class's missing other piece.
Namespace Sessions
    Partial Friend Class SessionState
        Friend Shared Sub InitializeInstance(ByVal instance As Object)
        End Sub
    End Class
End Namespace

' DataAccess3.MySqlDataAccess calls its hook the same way.
Namespace DataAccess3
    Partial Friend Class MySqlDataAccess
        Friend Shared Sub InitializeInstance(ByVal instance As Object)
        End Sub
    End Class
End Namespace
