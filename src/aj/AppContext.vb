Imports System.IO

Namespace aj
    ''' <summary>
    ''' The program's shared state: the logged-in account, the machine code, the clock read from the
    ''' server, the database logins and the records that the pickers hand back.
    ''' </summary>
    Friend Class AppContext
        ' The login before sign-in (the connection probe and the phone registration).
        Public Shared DefaultConnectionArgs As New fs.CommandArgs()
        ' The login with the signed-in user's own account and password, used by every screen.
        Public Shared UserConnectionArgs As New fs.CommandArgs()
        Public Shared ConnectionManager As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.MySql)

        ' The server's clock: read at login and by the main window, and ticked by its status clock.
        Public Shared CurrentTime As Date
        ' The work date: the date part of the server's clock.
        Public Shared ReadOnly Property WorkDate As Date
            Get
                Return CurrentTime.Date
            End Get
        End Property
        Public Shared MachineId As String = ""
        ' The encoded account; the plain, normalised one is AccountInput.
        Public Shared AccountName As String = ""
        Public Shared AccountInput As String = ""
        Public Shared AccountHash As String = ""
        Public Shared PasswordHash As String = ""
        Public Shared ContactAddress As String = ""
        Public Shared fqj As String = ""
        Public Shared fql As String = ""
        Public Shared SharedKey As Object

        ' What the rate, product and lookup pickers leave for the screen that opened them.
        Public Shared CurrentState As Object
        Public Shared CurrentConfig As Object
        Public Shared CurrentSession As Object

        ' The audio engine is ready; the two alert-sound handles and their play results.
        Public Shared AudioReady As Boolean
        Public Shared FirstSoundHandle As Integer
        Public Shared SecondSoundHandle As Integer
        Public Shared FirstPlayResult As Integer
        Public Shared SecondPlayResult As Integer

        ''' <summary>
        ''' Clears what a previous sign-in left, before the login screen starts its checks.
        ''' </summary>
        Public Shared Sub RefreshSession()
            MachineId = ""
            AccountName = ""
            AccountInput = ""
            AccountHash = ""
            PasswordHash = ""
        End Sub

        ''' <summary>
        ''' The keyed encoding that the stored passwords, accounts and machine codes use.
        ''' </summary>
        Public Shared Function CombineValues(ByVal text As String, ByVal key As String) As String
            Return New Crypto.StringCipher(key).Encrypt(text)
        End Function

        Public Shared Function NormalizeText(ByVal text As String) As String
            Return Trim(text)
        End Function

        ' The machine code stored for a machine whose hardware ID can't be read.
        Private Shared ReadOnly StoredValuePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "App", "machine.id")

        Public Shared Function ReadStoredValue() As String
            If File.Exists(StoredValuePath) Then
                Return File.ReadAllText(StoredValuePath)
            End If
            Return ""
        End Function

        Public Shared Sub StoreValue(ByVal value As String)
            Directory.CreateDirectory(Path.GetDirectoryName(StoredValuePath))
            File.WriteAllText(StoredValuePath, value)
        End Sub
    End Class
End Namespace
