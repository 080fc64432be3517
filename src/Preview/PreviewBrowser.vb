' Shows a given HTML page in a WebBrowser by serving it from an in-process HttpListener on
' localhost, so the page's relative links load files from a chosen folder. OpenPage creates the
' LocalFileServer once, passes it the HTML and folder, then navigates to the server's root URL.
' The server answers "/" with the stored HTML and any other path with the matching file under the
' folder, or with a 404 or 500 page. Configure and HandleRequest share htmlone and rootFolder, and
' requests are handled on listener callback threads.
Imports System.IO
Imports System.Net
Imports Localization

Namespace Preview
Class PreviewBrowser
    Inherits WebBrowser

    Private pageHtml As String = String.Empty
    Private pageFolder As String = String.Empty
    Private syncContext As Threading.SynchronizationContext = Nothing
    ''' <summary>
    ''' Ensures that at most one listener is created per browser, even if OpenPage is called many
    ''' times.
    ''' </summary>
    Private serverStarted As Boolean = False
    Private webserver As LocalFileServer = Nothing

    Public Sub OpenPage(html As String, folder As String)
        StartServer()
        pageHtml = html
        pageFolder = folder
        ' If an earlier start threw after serverStarted was set, webserver stays Nothing. Later
        ' calls then only store the page and do not navigate.
        If webserver Is Nothing Then
            Exit Sub
        End If
        webserver.Configure(html, folder)
        ' The browser's first request is for "/", which HandleRequest answers with the HTML that
        ' was just configured.
        Navigate(webserver.GetBaseUri)
    End Sub

    Public Sub New()
        MyBase.New()

        syncContext = Threading.SynchronizationContext.Current
    End Sub

    Private Sub StartServer()
        ' The flag is set before the constructor runs, so a failed start is not retried.
        If Not serverStarted Then
            serverStarted = True
            webserver = New LocalFileServer()
        End If
    End Sub

    Friend Class LocalFileServer
        Private htmlone As String = String.Empty
        Private rootFolder As String = String.Empty
        Private server As HttpListener = Nothing
        ''' <summary>
        ''' Stays -1 until a listener starts. GetBaseUri builds its URL from this value.
        ''' </summary>
        Private port As Integer

        Public Sub Configure(html As String, folder As String)
            htmlone = html
            rootFolder = folder
        End Sub

        Public ReadOnly Property GetBaseUri As Uri
            Get
                Return New Uri(String.Concat("http://localhost:", port.ToString, "/"))
            End Get
        End Property

        ''' <summary>
        ''' Tries random ports from 48888 to 65535, because Next's upper bound is exclusive. On
        ''' success it begins the first asynchronous accept and returns. i counts failures and is
        ''' checked after each one, so the exception is thrown when the 100th failure brings i to
        ''' 100.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Dim random As Random
            Dim i, x As Integer
            port = -1
            random = New Random()
            Do While True
                x = random.Next(48888, 65536)
                Try
                    server = New HttpListener()
                    server.Prefixes.Add(String.Concat("http://localhost:", x.ToString, "/"))
                    server.Start()
                    port = x
                    server.BeginGetContext(New AsyncCallback(AddressOf HandleRequest), Nothing)
                    Exit Sub
                Catch ex As Exception
                    ' Closes the listener that failed before the next port is tried.
                    server.Close()
                    Debug.WriteLine(String.Concat(StringTable.GetString(59334), ex.ToString()))
                End Try
                i += 1
                If i > 99 Then
                    Throw New ApplicationException("Http listener cannot be started")
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Resolves both paths to absolute form and compares them without regard to case. An empty
        ''' root falls back to the current directory. The trailing separator stops "C:\site" from
        ''' matching "C:\site2\x". For example, "C:\site\..\secret.txt" resolves to "C:\secret.txt",
        ''' which does not start with "C:\site\", so the result is False.
        ''' </summary>
        Private Function IsInsideRoot(candidate As String) As Boolean
            Dim basePath As String = Path.GetFullPath(If(String.IsNullOrEmpty(rootFolder), ".", rootFolder))
            If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basePath &= Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = Path.GetFullPath(candidate)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Sub HandleRequest(ar As IAsyncResult)
            Dim context As HttpListenerContext
            Dim request As HttpListenerRequest
            Dim response As HttpListenerResponse
            Dim respon, respot As String
            Dim i() As Byte

            ' Re-arms the accept before finishing this one, so the next request can be taken while
            ' this one is served. Each callback serves exactly one context.
            server.BeginGetContext(New AsyncCallback(AddressOf HandleRequest), Nothing)
            context = server.EndGetContext(ar)
            request = context.Request
            response = context.Response
            Debug.WriteLine(String.Concat(Convert.ToString(StringTable.GetString(59438)), rootFolder.ToString(), StringTable.GetString(11534), request.Url.ToString()))
            response.AddHeader(StringTable.GetString(59458), StringTable.GetString(59488))

            Try
                ' ContentLength64 is the UTF-8 byte count, not the character count, so non-ASCII
                ' HTML is not cut short.
                If request.Url.AbsolutePath = "/" Then
                    response.ContentType = "text/html"
                    response.ContentEncoding = System.Text.Encoding.UTF8
                    i = System.Text.Encoding.UTF8.GetBytes(htmlone)
                    response.ContentLength64 = i.Length
                    Using outputStream As Stream = response.OutputStream
                        outputStream.Write(i, 0, i.Length)
                    End Using
                    Exit Sub
                End If
                ' The leading slash is dropped because Path.Combine would treat "/img/a.png" as
                ' rooted and ignore rootFolder; "img/a.png" stays under it. The URL's escapes
                ' ("%20") are undone, as the file's name holds the characters themselves.
                respot = Path.Combine(rootFolder, Uri.UnescapeDataString(request.Url.AbsolutePath.Substring(1)))
                Debug.WriteLine(String.Concat(StringTable.GetString(59530), respot))
                ' Paths that escape the root through ".." or an absolute part are answered the
                ' same way as missing files.
                If Not IsInsideRoot(respot) OrElse Not File.Exists(respot) Then
                    response.StatusCode = 404
                    response.StatusDescription = response.StatusCode & StringTable.GetString(59550)
                    response.ContentType = "text/html"
                    response.ContentEncoding = System.Text.Encoding.UTF8
                    i = System.Text.Encoding.UTF8.GetBytes(StringTable.GetString(59574))
                    response.ContentLength64 = i.Length
                    Using outputStream As Stream = response.OutputStream
                        outputStream.Write(i, 0, i.Length)
                    End Using
                    Exit Sub
                End If

                i = Nothing
                Try
                    ' A read failure becomes a 500 page, for example when the file is locked or
                    ' access is denied.
                    i = File.ReadAllBytes(respot)
                Catch ex As Exception
                    Debug.WriteLine(String.Concat(StringTable.GetString(59656), respot, StringTable.GetString(26924), ex.ToString()))
                    response.StatusCode = 500
                    response.StatusDescription = response.StatusCode & StringTable.GetString(59708)
                    response.ContentType = "text/html"
                    response.ContentEncoding = System.Text.Encoding.UTF8
                    i = System.Text.Encoding.UTF8.GetBytes(StringTable.GetString(59756))
                    response.ContentLength64 = i.Length
                    Using outputStream As Stream = response.OutputStream
                        outputStream.Write(i, 0, i.Length)
                    End Using
                    Exit Sub
                End Try

                ' The length is set from the file bytes before anything is written, since it
                ' cannot be changed once output has started.
                response.ContentLength64 = i.Length

                ' The extension comes from the URL path, not from the resolved file path. It is
                ' lowercased so that the string-table cases match regardless of letter case.
                ' Unmatched extensions fall to the Case Else type.
                respon = Path.GetExtension(request.Url.AbsolutePath).ToLowerInvariant()

                Select Case respon
                    Case StringTable.GetString(59862)
                        response.ContentType = StringTable.GetString(59988)
                    Case StringTable.GetString(59874), StringTable.GetString(59886)
                        response.ContentType = StringTable.GetString(60010)
                    Case StringTable.GetString(59900)
                        response.ContentType = StringTable.GetString(60034)
                    Case StringTable.GetString(9800)
                        response.ContentType = StringTable.GetString(60058)
                    Case StringTable.GetString(59914)
                        response.ContentType = StringTable.GetString(60080)
                    Case StringTable.GetString(59926)
                        response.ContentType = StringTable.GetString(60114)
                    Case StringTable.GetString(59938), StringTable.GetString(59950)
                        response.ContentType = "text/html"
                    Case StringTable.GetString(59964)
                        response.ContentType = StringTable.GetString(60148)
                    Case StringTable.GetString(59976)
                        response.ContentType = StringTable.GetString(60172)
                    Case Else
                        response.ContentType = StringTable.GetString(60192)
                End Select
                Using outputStream As Stream = response.OutputStream
                    outputStream.Write(i, 0, i.Length)
                End Using
            Catch ex As Exception
                ' Any other failure aborts the response, so the connection is dropped instead of
                ' sending a status code.
                Debug.WriteLine(String.Concat("500 Exception: ", ex.ToString()))
                response.Abort()
            End Try
        End Sub
    End Class
End Class
End Namespace
