' Exposes application settings as shared accessors, and every setter writes its value and then
' calls My.Settings.Save, so each change is persisted at once. The shared key is kept on
' aj.AppContext rather than in a My.Settings property, while the two mode enums are stored as
' integers and cast back on read.
Namespace App.Settings
    Friend Class AppSettings
        Public Shared Function GetSharedKey() As String
            ' The stored object is converted with CStr here rather than when it is set, so a value
            ' CStr cannot convert fails on read.
            Return CStr(aj.AppContext.SharedKey)
        End Function
        Public Shared Sub SetSharedKey(ByVal value As Object)
            aj.AppContext.SharedKey = value
            My.Settings.Save()
        End Sub
        Public Shared Function GetServiceKey() As String
            Return My.Settings.ServiceSK
        End Function
        Public Shared Sub SetServiceKey(ByVal value As Object)
            ' CStr converts on write, so an unconvertible value throws before Save runs.
            My.Settings.ServiceSK = CStr(value)
            My.Settings.Save()
        End Sub
        Public Shared Property VerificationMode() As gl.RunMode
            Get
                ' The stored integer is cast back without a range check, so a number matching no
                ' enum member still comes back as that number.
                Return CType(My.Settings.VerificationMode, gl.RunMode)
            End Get
            Set(ByVal value As gl.RunMode)
                My.Settings.VerificationMode = CInt(value)
                My.Settings.Save()
            End Set
        End Property
        Public Shared Property LoadMapMode() As gj.CacheMode
            Get
                Return CType(My.Settings.LoadMapMode, gj.CacheMode)
            End Get
            Set(ByVal value As gj.CacheMode)
                My.Settings.LoadMapMode = CInt(value)
                My.Settings.Save()
            End Set
        End Property
        Public Shared Function GetMapCachePath() As String
            Return My.Settings.MapCachePath
        End Function
        Public Shared Sub SetMapCachePath(ByVal value As Object)
            My.Settings.MapCachePath = CStr(value)
            My.Settings.Save()
        End Sub
    End Class
End Namespace
