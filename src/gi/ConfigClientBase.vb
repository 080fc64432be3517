Namespace gi
    ''' <summary>
    ''' Downloads for the classes that fetch from a web server.
    ''' </summary>
    Friend Class ConfigClientBase
        ''' <summary>
        ''' The body of the URL's response.
        ''' </summary>
        Protected Function tms(ByVal url As String) As Byte()
            Using client As New System.Net.WebClient()
                Return client.DownloadData(url)
            End Using
        End Function
    End Class
End Namespace
