' Loads, plays and frees two audio streams whose handles and play results live in aj.AppContext.
' LoadSettings first frees any handles through ReleaseHandles. It then reads two mode/path pairs
' from an INI file under the startup folder and opens each stream from either a fixed file or the
' configured path. InitializeFirst and InitializeSecond play those handles and store the play
' results, which ReleaseHandles later checks. LoadSettings must therefore run before either
' Initialize call. Every method except ReleaseHandles returns False without doing anything when
' AudioReady is off.
Namespace App.Startup
Friend Class SettingsLoader

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each release sits in its own Try, so a failure freeing the first stream does not stop the
    ''' second from being freed.
    ''' </summary>
    Public Shared Function ReleaseHandles() As Boolean

        Try
            ' FirstSoundHandle is passed to FreeStream only when FirstPlayResult is nonzero.
            Dim blnFirst As Boolean = aj.AppContext.FirstPlayResult <> 0
            If blnFirst Then
                an.AudioSystem.FreeStream(aj.AppContext.FirstSoundHandle)
            End If
        Catch ex As Exception

        End Try

        Try
            ' This mirrors the first block, keyed on SecondPlayResult and SecondSoundHandle.
            Dim blnSecond As Boolean = aj.AppContext.SecondPlayResult <> 0
            If blnSecond Then
                an.AudioSystem.FreeStream(aj.AppContext.SecondSoundHandle)
            End If
        Catch ex As Exception

        End Try

        ' The result is True even when a FreeStream call threw, so callers cannot learn of release
        ' failures from it.
        Return True

    End Function

    ''' <summary>
    ''' Returns False without touching any handle when AudioReady is off.
    ''' </summary>
    Public Shared Function LoadSettings() As Boolean

        Dim blnEnabled As Boolean = aj.AppContext.AudioReady
        If Not blnEnabled Then
            Return False
        End If

        ' Passes the current handles to FreeStream before FirstSoundHandle and SecondSoundHandle are overwritten below.
        ReleaseHandles()

        Try
            ' All four reads use the same file and section and differ only in the key. A missing
            ' key yields "".
            Dim strMode1 As String = Native.LegacyInterop.ReadIniValue(Application.StartupPath & Localization.StringTable.acbo(11096), Localization.StringTable.acbo(11122), Localization.StringTable.acbo(13740), "")
            Dim strPath1 As String = Native.LegacyInterop.ReadIniValue(Application.StartupPath & Localization.StringTable.acbo(11096), Localization.StringTable.acbo(11122), Localization.StringTable.acbo(13766), "")
            Dim strMode2 As String = Native.LegacyInterop.ReadIniValue(Application.StartupPath & Localization.StringTable.acbo(11096), Localization.StringTable.acbo(11122), Localization.StringTable.acbo(13786), "")
            Dim strPath2 As String = Native.LegacyInterop.ReadIniValue(Application.StartupPath & Localization.StringTable.acbo(11096), Localization.StringTable.acbo(11122), Localization.StringTable.acbo(13814), "")
            Dim strDefault As String

            ' A mode equal to string table entry 6380 selects a fixed file under the startup
            ' folder; any other mode, including "", uses the configured path.
            If strMode1 = Localization.StringTable.acbo(6380) Then
                strDefault = Application.StartupPath & Localization.StringTable.acbo(13836)
                ' This open is not wrapped in an inner Try. A failure here goes to the outer
                ' Catch, returns False and skips loading the second sound.
                aj.AppContext.FirstSoundHandle = an.AudioSystem.OpenStream(strDefault, CType(304, an.AudioSystem.StreamFlags), 0, 0)
            Else
                ' A failure here is swallowed, so FirstSoundHandle keeps its prior value and the second sound
                ' still loads.
                Try
                    aj.AppContext.FirstSoundHandle = an.AudioSystem.OpenStream(strPath1, CType(304, an.AudioSystem.StreamFlags), 0, 0)
                Catch ex As Exception

                End Try
            End If

            If strMode2 = Localization.StringTable.acbo(6380) Then
                strDefault = Application.StartupPath & Localization.StringTable.acbo(13870)
                aj.AppContext.SecondSoundHandle = an.AudioSystem.OpenStream(strDefault, CType(304, an.AudioSystem.StreamFlags), 0, 0)
            Else
                ' On failure SecondSoundHandle keeps its prior value, which after ReleaseHandles
                ' may be a handle that has already been freed.
                Try
                    aj.AppContext.SecondSoundHandle = an.AudioSystem.OpenStream(strPath2, CType(304, an.AudioSystem.StreamFlags), 0, 0)
                Catch ex As Exception

                End Try
            End If

            ' This returns True even if one or both configured-path opens failed silently.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function InitializeFirst() As Boolean

        Dim blnEnabled As Boolean = aj.AppContext.AudioReady
        If Not blnEnabled Then
            Return False
        End If

        ' FirstSoundHandle is played as LoadSettings left it.
        Try
            ' FirstPlayResult is what ReleaseHandles later checks before releasing FirstSoundHandle.
            aj.AppContext.FirstPlayResult = an.AudioSystem.PlayStream(-1, aj.AppContext.FirstSoundHandle)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function InitializeSecond() As Boolean

        Dim blnEnabled As Boolean = aj.AppContext.AudioReady
        If Not blnEnabled Then
            Return False
        End If

        Try
            ' SecondPlayResult is stored for ReleaseHandles, as with the first stream.
            aj.AppContext.SecondPlayResult = an.AudioSystem.PlayStream(-1, aj.AppContext.SecondSoundHandle)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
End Namespace
