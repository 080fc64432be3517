Namespace gl
    ''' <summary>
    ''' How the map web service checks the program's key (the basic settings' verification mode):
    ''' by the address the request comes from, or by a signature made with the service key
    ''' (My.Settings.ServiceSK). Stored as its number; the stored default is 0.
    ''' </summary>
    Friend Enum RunMode
        IpWhitelist = 0
        Signature = 1
    End Enum
End Namespace
