' Stand-in for the native audio engine (a sound device and its DLL, which are not here). It plays
' nothing: it accepts the calls, hands out stream handles and reports each call as done.
Namespace an
    Friend Class AudioSystem
        Public Enum AudioFormatKind
            [Default] = 0
        End Enum

        <Flags>
        Public Enum StreamFlags
            None = 0
        End Enum

        Private Shared _nextHandle As Integer

        Public Shared Function Initialize(ByVal frequency As Integer, ByVal bits As Integer, ByVal kind As AudioFormatKind) As Integer
            Return 1
        End Function

        ''' <summary>Opens a sound file as a stream; returns its handle, or 0 when the file is missing.</summary>
        Public Shared Function OpenStream(ByVal path As String, ByVal flags As StreamFlags, ByVal offset As Long, ByVal length As Long) As Integer
            If Not IO.File.Exists(path) Then Return 0
            _nextHandle += 1
            Return _nextHandle
        End Function

        ''' <summary>Plays a stream; returns non-zero for a handle it gave out.</summary>
        Public Shared Function PlayStream(ByVal channel As Integer, ByVal handle As Integer) As Integer
            Return If(handle > 0 AndAlso handle <= _nextHandle, 1, 0)
        End Function

        ''' <summary>Frees a stream.</summary>
        Public Shared Sub FreeStream(ByVal handle As Integer)
        End Sub
    End Class
End Namespace
