Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json

''' <summary>
''' Client for an SWS web server: every call is an HTTP request to SwsUrl carrying a func parameter,
''' and replies are JSON read with Newtonsoft. Login stores the token that the load methods,
''' getSWSVersionInfo and the keep-alive ping append to their queries; an empty token means no
''' session and makes the load methods return False. Most public methods return False on failure,
''' with ErrorMsg holding the text when one is recorded.
''' </summary>
Public Class cSwsServer
    ''' <summary>
    ''' Declared as the base WebClient but only ever filled with an ExtendedWebClient by the
    ''' WebClient property, which hands it back as that type.
    ''' </summary>
    Private mvarWebClient As Net.WebClient

    Private mvarAuthenticationProviders As List(Of AuthStruct)
    Private mvarRepositories As List(Of cSwsRepository)

    ''' <summary>
    ''' Created once and afterwards only cleared and refilled in place, so the list reference
    ''' returned by DataSources stays valid across reloads.
    ''' </summary>
    Private mvarDatasources As New List(Of ListDatasourceStruct)()

    Private mvarSWSAboutInfo As New swsAboutInfo()

    Private mvarSwsURL As Uri
    Private mvarClientVersion As Integer = 1
    ''' <summary>
    ''' Empty means no session: LoadDataSources, GetCredential and LoadRepositories test its length
    ''' before calling the server, Logout clears it, and GetSwsError clears it when the server
    ''' reports the session is gone.
    ''' </summary>
    Private mvarAuthToken As String = ""
    Private mvarLoggedIn As Boolean = False
    Private mvarErrorMsg As String = ""
    ''' <summary>
    ''' 999 marks a transport failure caught locally; other values come from the server's error
    ''' reply in GetSwsError.
    ''' </summary>
    Private mvarErrorCode As Integer = 0

    ''' <summary>
    ''' Login fills these three only after the server accepts the credentials; they are kept for the
    ''' rest of the session and exposed through Friend properties.
    ''' </summary>
    Private mvarAuthProvider As String
    Private mvarAuthUser As String
    Private mvarAuthPwd As String

    Public ReadOnly Property DataSources() As List(Of ListDatasourceStruct)
        Get
            ' Returns the live list object rather than a copy, so a reload by LoadDataSources
            ' shows up in any reference a caller already holds.
            DataSources = mvarDatasources
        End Get
    End Property

    Public ReadOnly Property ErrorMsg() As String
        Get
            ErrorMsg = mvarErrorMsg
        End Get
    End Property

    ''' <summary>
    ''' Reuses one client per server URL: the Static lastUri keeps its value between calls on this
    ''' instance, so a new ExtendedWebClient with UTF-8 encoding is built only on first use or after
    ''' SwsUrl changes, e.g. after ConnectToSwsServer(url) points at another host.
    ''' </summary>
    Friend ReadOnly Property WebClient() As ExtendedWebClient
        Get
            Static lastUri As String = ""

            If (SwsUrl <> lastUri) Or (mvarWebClient Is Nothing) Then
                mvarWebClient = New ExtendedWebClient
                mvarWebClient.Encoding = Encoding.UTF8
                lastUri = SwsUrl
            End If

            Return mvarWebClient
        End Get
    End Property

    ''' <summary>
    ''' Replaces the stored server URL before connecting; a malformed url makes the Uri constructor
    ''' throw here, outside any Try.
    ''' </summary>
    Public Function ConnectToSwsServer(url As String) As Boolean
        mvarSwsURL = New Uri(url)
        Return ConnectToSwsServer()
    End Function

    ''' <summary>
    ''' Works as a reachability check: a server that answers GETAUTHTYPES with a JSON list fills
    ''' AuthenticationProviders and returns True. It also changes process-wide ServicePointManager
    ''' settings that later WebClient requests in the process inherit.
    ''' </summary>
    Public Function ConnectToSwsServer() As Boolean
        Dim url As String = Me.SwsUrl()
        url += "?func=GETAUTHTYPES"

        ' Cleared first because ValidateRemoteCertificate may write its certificate text here
        ' during the download, and the Catch below then appends the exception message after it.
        mvarErrorMsg = ""
        Dim result As String = ""

        Try
            ' The callback is registered for the whole process and replaced on every connect; the
            ' next TLS handshake uses it.
            Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateRemoteCertificate

            Try
                ' Plain assignment replaces any protocols already set, leaving only TLS 1.2; if
                ' the runtime rejects it the failure is only logged.
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                Dim dbgmsg As String = "Added security protocol - tls 1.2"
                VPConnector.DebugPrint(dbgmsg, True)
            Catch e As Exception
                Dim dbgmsg As String = "Failed to add security protocol - tls 1.2"
                VPConnector.DebugPrint(dbgmsg, True)
            End Try
            Try
                ' ORs a further flag into the set just assigned, so TLS 1.2 stays enabled if this
                ' addition is accepted; a rejection is only logged and the connect continues.
                Net.ServicePointManager.SecurityProtocol = Net.ServicePointManager.SecurityProtocol Or 12288
                Dim dbgmsg As String = "Added security protocol - tls 1.3"
                VPConnector.DebugPrint(dbgmsg, True)
            Catch e As Exception
                Dim dbgmsg As String = "Failed to add security protocol - tls 1.3"
                VPConnector.DebugPrint(dbgmsg, True)
            End Try

            ' Server replies are URL-encoded, so they are decoded before JSON parsing, as in the
            ' other GET calls except GetCredential.
            result = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))
        Catch ex As Exception
            mvarErrorMsg += ex.Message
            Try
                ' InnerException may be Nothing; the empty Catch absorbs the resulting exception
                ' so only the outer message is kept.
                mvarErrorMsg += vbCrLf + ex.InnerException.Message
            Catch err As Exception
            End Try
            mvarErrorCode = 999
            Return False
        End Try

        Try
            mvarAuthenticationProviders = JsonConvert.DeserializeObject(Of List(Of AuthStruct))(result)
        Catch ex As Exception
            ' A reply that is not a provider list is read as the server's error JSON; GetSwsError
            ' records its text and code without showing a dialog.
            Me.GetSwsError(result, False)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Accepts the certificate only when no policy errors are reported; otherwise it leaves an
    ''' explanation in mvarErrorMsg, which ConnectToSwsServer keeps because it cleared the field
    ''' before downloading. Example: an untrusted chain leaves ErrorMsg with the certificate subject
    ''' and RemoteCertificateChainErrors, followed directly by the exception text.
    ''' </summary>
    Private Function ValidateRemoteCertificate(sender As Object, cert As Security.Cryptography.X509Certificates.X509Certificate, chain As Security.Cryptography.X509Certificates.X509Chain, [error] As Net.Security.SslPolicyErrors) As Boolean
        If [error] = Net.Security.SslPolicyErrors.None Then
            Return True
        Else
            mvarErrorMsg = "The SWS Server Certificate is not trusted on this computer." & vbCrLf & vbCrLf
            mvarErrorMsg += String.Format("X509Certificate [{0}] Policy Error: '{1}'", cert.Subject, [error].ToString())
            Return False
        End If
    End Function

    Public ReadOnly Property AuthenticationProviders() As List(Of AuthStruct)
        Get
            AuthenticationProviders = mvarAuthenticationProviders
        End Get
    End Property

    Public ReadOnly Property SwsUrl() As String
        Get
            Return mvarSwsURL.ToString()
        End Get
    End Property

    Public ReadOnly Property Repositories() As List(Of cSwsRepository)
        Get
            Repositories = mvarRepositories
        End Get
    End Property

    Public ReadOnly Property AuthToken() As String
        Get
            AuthToken = mvarAuthToken
        End Get
    End Property

    Friend ReadOnly Property AuthProvider() As String
        Get
            AuthProvider = mvarAuthProvider
        End Get
    End Property

    Friend ReadOnly Property AuthUser() As String
        Get
            AuthUser = mvarAuthUser
        End Get
    End Property

    Friend ReadOnly Property AuthPwd() As String
        Get
            AuthPwd = mvarAuthPwd
        End Get
    End Property

    Public ReadOnly Property SWSAboutInfo() As swsAboutInfo
        Get
            SWSAboutInfo = mvarSWSAboutInfo
        End Get
    End Property

    ''' <summary>
    ''' Needs a current token. Failures append to mvarErrorMsg instead of replacing it, so earlier
    ''' text stays in ErrorMsg; parse failures go to GetSwsError without a dialog, and
    ''' mvarSWSAboutInfo keeps its previous value on any failure.
    ''' </summary>
    Public Function getSWSVersionInfo() As Boolean
        Dim url As String = Me.SwsUrl()
        url += "?func=GETABOUTINFO"
        url += "&authToken=" & mvarAuthToken

        Dim result As String = ""

        Try
            result = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))
        Catch ex As Exception
            mvarErrorMsg += ex.Message
            mvarErrorCode = 999
            Return False
        End Try

        Try
            mvarSWSAboutInfo = JsonConvert.DeserializeObject(Of swsAboutInfo)(result)
        Catch ex As Exception
            Me.GetSwsError(result, False)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Sends the credentials as a form POST, since UploadValues encodes the collection as form
    ''' fields, and reads the reply as a LoginStruct whose success flag decides the outcome.
    ''' </summary>
    Public Function Login(user As String, pwd As String, auth As String) As Boolean
        Dim nvc As New Specialized.NameValueCollection()
        nvc.Add("func", "REMOTELOGIN")
        nvc.Add("username", user)
        nvc.Add("password", pwd)
        nvc.Add("authType", auth)
        nvc.Add("design", "true")

        Try
            Dim responseBytes = WebClient.UploadValues(SwsUrl, "POST", nvc)
            ' The POST reply is turned into text as UTF-8 and, unlike the GET replies, is not
            ' URL-decoded before parsing.
            Dim responseIn = New Text.UTF8Encoding().GetString(responseBytes)
            Dim lticket As LoginStruct = JsonConvert.DeserializeObject(Of LoginStruct)(responseIn)

            If Not (lticket.success) Then
                ' A refused login shows the server's error dialog and clears the logged-in flag,
                ' leaving any earlier token untouched.
                GetSwsError(responseIn.ToString, True)
                mvarLoggedIn = False
                Return False
            End If

            ' Token and credentials are stored before the follow-up calls because LoadDataSources
            ' and getSWSVersionInfo build their URLs from mvarAuthToken. Their results are
            ' ignored, so Login returns True even if the data source list or version info fails to
            ' load.
            mvarAuthToken = lticket.authToken
            mvarLoggedIn = True
            mvarAuthProvider = auth
            mvarAuthUser = user
            mvarAuthPwd = pwd
            ' Starts or restarts the five-minute ping for this session.
            keepSWSConAlive()

            LoadDataSources()
            Me.getSWSVersionInfo()

            Return True
        Catch ex As Exception
            ' Any exception in this block, including a reply that is not JSON, replaces ErrorMsg
            ' with its message and returns False.
            mvarErrorMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds DataSources from the server list, filling each entry's user id and password from
    ''' its default credential. The old list is cleared only after the new one parses, so a failed
    ''' download or parse leaves the previous entries in place; a failed download returns False
    ''' without setting ErrorMsg.
    ''' </summary>
    Public Function LoadDataSources() As Boolean

        If mvarAuthToken.Length > 0 Then

            Dim url As String = Me.SwsUrl()
            url += "?func=LISTDATASOURCES"
            url += "&authToken=" & mvarAuthToken

            Dim result As String = ""
            Dim slist As List(Of ListDatasourceStruct)

            Try
                result = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))
            Catch ex As Exception
                Return False
            End Try

            Try
                slist = JsonConvert.DeserializeObject(Of List(Of ListDatasourceStruct))(result)
            Catch ex As Exception
                GetSwsError(result, True)
                Return False
            End Try

            mvarDatasources.Clear()
            For Each dsEntry As ListDatasourceStruct In slist
                Try
                    Dim uid As String = ""
                    Dim pwd As String = ""
                    ' Zero means no default credential, and such entries keep an empty user id and
                    ' password. The lookup runs before the skip test below, so skipped entries
                    ' still cost a request.
                    If dsEntry.defCredId <> 0 Then
                        ' If GetCredential raises, the Catch below drops just this entry and the
                        ' loop goes on.
                        GetCredential(dsEntry.defCredId, uid, pwd)
                    End If
                    ' Compares case-insensitively through ToUpper, e.g. alias "prod_localsys" with
                    ' a driver name carrying the tested prefix is skipped, while the same alias
                    ' with any other driver is kept. VB And evaluates both sides, so a Nothing
                    ' driver throws even when the alias test is False, and the Catch drops that
                    ' entry.
                    If dsEntry.alias.ToUpper.EndsWith("_LOCALSYS") And dsEntry.driver.ToUpper.StartsWith("COM.IBM.AS400") Then
                        Dim msg As String = "cSwsServer:LoadDataSources(): skipping adding *LOCALSYS datasource " & dsEntry.alias
                        VPConnector.DebugPrint(msg, True)
                    Else
                        dsEntry.userId = uid
                        dsEntry.password = pwd
                        mvarDatasources.Add(dsEntry)
                    End If
                Catch ex As Exception
                    Dim msg As String = "Error in LoadDataSources"
                    VPConnector.DebugPrint(msg, True)
                    msg = ex.Message
                    VPConnector.DebugPrint(msg, True)
                End Try
            Next

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fetches one stored credential by id and returns it through the ByRef arguments, which stay
    ''' unchanged on failure. The reply is parsed without URL-decoding, unlike the other GET calls.
    ''' </summary>
    Private Function GetCredential(id As String, ByRef dftuserid As String, ByRef dftpassword As String) As Boolean
        If AuthToken.Length > 0 Then

            Dim url As String = Me.SwsUrl()
            url += "?func=GETCREDENTIAL"
            url += "&authToken=" & Me.AuthToken
            url += "&id=" & id
            Dim result As String = ""

            Dim credential As cSwsRepository.RepoCredentialStruct
            Try
                result = WebClient.DownloadString(url)
                credential = JsonConvert.DeserializeObject(Of cSwsRepository.RepoCredentialStruct)(result)
            Catch ex As Exception
                ' A non-empty reply that fails to parse is shown as a server error and then raised
                ' as error 9999, so Return False is not reached and the caller sees an exception;
                ' an empty reply is only logged.
                If result.Length > 0 Then
                    GetSwsError(result, True)
                    Err.Raise(9999, , "Error in GetCredentialDetails.")
                Else
                    Dim msg As String = "Bad result from SWS in GetCredential"
                    VPConnector.DebugPrint(msg, True)
                    msg = ex.Message
                    VPConnector.DebugPrint(msg, True)
                End If
                Return False
            End Try

            dftuserid = credential.username
            dftpassword = credential.password
            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the repository list, first with the type filter and, if that reply does not parse as a
    ''' repository list, again without it. Download errors are not caught here and reach the caller.
    ''' </summary>
    Public Function LoadRepositories() As Boolean
        Dim reload As Boolean = False

        If mvarAuthToken.Length > 0 Then
            Dim url As String = Me.SwsUrl()
            url += "?func=LISTREPOS"
            url += "&type=IBMi"
            url += "&authToken=" & mvarAuthToken
            Dim result As String = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))

            Try
                mvarRepositories = JsonConvert.DeserializeObject(Of List(Of cSwsRepository))(result)
            Catch ex As Exception
                reload = True
            End Try

            ' Only a failure of the second parse is reported, with a visible error dialog; the
            ' first reply is discarded.
            If reload Then
                url = Me.SwsUrl()
                url += "?func=LISTREPOS"
                url += "&authToken=" & mvarAuthToken
                result = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))

                Try
                    mvarRepositories = JsonConvert.DeserializeObject(Of List(Of cSwsRepository))(result)
                Catch ex As Exception
                    GetSwsError(result, True)
                    Return False
                End Try
            End If

            ' Deserialization creates new repository objects on every load, so each one gets its
            ' SwsServer set to this instance again.
            For Each repo As cSwsRepository In mvarRepositories
                repo.SwsServer = Me
            Next

            Return True

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the login dialog modally with this server handed to it, and returns True only when the
    ''' dialog closes with OK; the optional owner goes straight to ShowDialog.
    ''' </summary>
    Public Function ShowLogin(Optional ByVal owner As System.Windows.Forms.IWin32Window = Nothing) As Boolean
        Dim dbgmsg As String = "Show SWS Login start"
        VPConnector.DebugPrint(dbgmsg, True)

        Dim lform As New frmLoginSws
        lform.mySwsServer = Me

        If lform.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
            dbgmsg = "SWS login successful."
            VPConnector.DebugPrint(dbgmsg, True)

            Return True
        Else
            dbgmsg = "SWS login failed."
            VPConnector.DebugPrint(dbgmsg, True)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses a server error reply, copies its joblog and errorCode into ErrorMsg and the error
    ''' code, and returns the parsed value. Code -1 has two special cases: a lost session clears the
    ''' token and always shows a restart message whatever show says, and an access-denied suffix is
    ''' replaced by shorter text before the optional dialog.
    ''' </summary>
    Friend Function GetSwsError(result As String, Optional show As Boolean = True) As SwsErrorStruct
        Dim se As SwsErrorStruct
        Try
            se = JsonConvert.DeserializeObject(Of SwsErrorStruct)(result)

            mvarErrorMsg = se.joblog
            mvarErrorCode = se.errorCode
            Dim msg As String = "SWS error: " & mvarErrorMsg
            VPConnector.DebugPrint(msg, True)
            If mvarErrorCode = -1 Then
                If mvarErrorMsg.StartsWith("No authenticated user found") Then
                    MessageBox.Show("Connection to SWS server was interrupted.  You must restart ViewPoint to continue.", "Authentication error returned from SWS server", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    mvarAuthToken = ""
                    msg = "Connection to SWS server was interrupted.  You must restart ViewPoint to continue."
                    VPConnector.DebugPrint(msg, True)
                    ' Returning here skips the generic dialog below, so the user sees only the
                    ' restart message; with the token emptied, the load methods return False until
                    ' a new Login.
                    Return se
                Else
                    ' E.g. joblog "X: Access to request was denied." becomes "Access to object or
                    ' folder is denied."
                    If mvarErrorMsg.EndsWith(": Access to request was denied.") Then
                        mvarErrorMsg = "Access to object or folder is denied."
                    End If
                End If
            End If

            If show Then MessageBox.Show(mvarErrorMsg, "Error returned from SWS server.", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        Catch ex As Exception
            ' If the reply cannot be read as the error shape, this message box appears even when
            ' show is False, ErrorMsg may keep its earlier text, and se is returned unfilled.
            MessageBox.Show(ex.Message)
        End Try

        Return se
    End Function

    ''' <summary>
    ''' Decodes the Base64 input, which throws FormatException if it is not Base64, then decrypts
    ''' with RijndaelManaged in CBC mode using the same fixed 16-byte key and IV as EncryptString.
    ''' With padding off, the decoded bytes must form whole 16-byte blocks.
    ''' </summary>
    Friend Function DecryptString(str As String) As String
        Dim key() As Byte = Encoding.ASCII.GetBytes("0123456789abcdef")
        Dim IV() As Byte = Encoding.ASCII.GetBytes("fedcba9876543210")

        Dim aes As New RijndaelManaged()
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.None

        Dim utf8encoder As UTF8Encoding = New UTF8Encoding()
        Dim decryptor As ICryptoTransform = aes.CreateDecryptor(key, IV)
        Dim encryptedString As Byte() = Convert.FromBase64String(str)
        Dim msDecrypt As MemoryStream = New MemoryStream(encryptedString)
        Dim csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
        ' The upper bound encryptedString.Length gives the array one spare byte; only the count
        ' bytes returned by the single Read are turned into UTF-8 text.
        Dim fromEncrypt(encryptedString.Length) As Byte
        Dim count As Integer = csDecrypt.Read(fromEncrypt, 0, fromEncrypt.Length)

        Dim str2 As String

        msDecrypt.Close()
        csDecrypt.Close()

        str2 = utf8encoder.GetString(fromEncrypt, 0, count)

        Return str2
    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it with RijndaelManaged in CBC mode using the fixed key
    ''' and IV, and returns Base64. The default padding fills the last 16-byte block, so "abc" (3
    ''' bytes) becomes one 16-byte block and a 24-character Base64 string.
    ''' </summary>
    Friend Function EncryptString(str As String) As String
        Dim key() As Byte = Encoding.ASCII.GetBytes("0123456789abcdef")
        Dim IV() As Byte = Encoding.ASCII.GetBytes("fedcba9876543210")

        Dim aes As New RijndaelManaged()
        aes.Mode = CipherMode.CBC

        Dim utf8encoder As UTF8Encoding = New UTF8Encoding()
        Dim encryptor As ICryptoTransform = aes.CreateEncryptor(key, IV)
        Dim msEncrypt As MemoryStream = New MemoryStream()
        Dim csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
        Dim toEncrypt() As Byte = utf8encoder.GetBytes(str)
        csEncrypt.Write(toEncrypt, 0, toEncrypt.Length)
        ' FlushFinalBlock writes the padded last block; reading msEncrypt before this would lose
        ' the final bytes.
        csEncrypt.FlushFinalBlock()

        Dim encrypted As String = Convert.ToBase64String(msEncrypt.ToArray)

        msEncrypt.Close()
        csEncrypt.Close()

        Return encrypted
    End Function

    ''' <summary>
    ''' WithEvents lets the Handles clause on KeepAliveTimer_Tick follow each new Timer assigned to
    ''' this field.
    ''' </summary>
    Private WithEvents keepAlive_Timer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Replaces any earlier timer rather than adding one, so repeated logins keep a single ping
    ''' every 300000 ms. A Windows Forms Timer raises Tick through the creating thread's message
    ''' loop, so pings run only while that loop is pumping.
    ''' </summary>
    Private Sub keepSWSConAlive()
        Dim interval As Integer = 300000 '5 minutes.
        Dim msg As String = "Start KeepAlive timer - Ping Interval = " & interval & " milliseconds"
        VPConnector.DebugPrint(msg, True)

        If keepAlive_Timer IsNot Nothing Then keepAlive_Timer.Dispose()
        keepAlive_Timer = New System.Windows.Forms.Timer
        keepAlive_Timer.Interval = interval
        keepAlive_Timer.Enabled = True
    End Sub
    ''' <summary>
    ''' Sends an authenticated request with the current token and a fixed repoId of 1; the reply is
    ''' discarded and failures are only logged, so a lost session is not detected here.
    ''' </summary>
    Private Sub KeepAliveTimer_Tick(sender As Object, e As System.EventArgs) Handles keepAlive_Timer.Tick
        Try
            Dim url As String = Me.SwsUrl()
            url += "?func=REPOASSOCCREDENTIALS"
            url += "&authToken=" & Me.AuthToken
            url += "&repoId=" & 1

            Dim result As String = System.Web.HttpUtility.UrlDecode(WebClient.DownloadString(url))

        Catch ex As Exception
            Dim msg As String = "Error in KeepAliveTimer_Tick"
            VPConnector.DebugPrint(msg, True)
            msg = ex.Message
            VPConnector.DebugPrint(msg, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the server URL from the registry and makes sure the registry keys for it exist. Every
    ''' error is swallowed: when GetSwsUrl returns "MISSING" no absolute Uri can be built,
    ''' mvarSwsURL stays Nothing, the registry steps are skipped, and SwsUrl throws until
    ''' ConnectToSwsServer(url) supplies an address.
    ''' </summary>
    Public Sub New()
        Try
            Me.mvarSwsURL = New Uri(GetSwsUrl(), UriKind.Absolute)

            'creates "SEQUEL ViewPoint\SequelWebServer" regkey if not there yet
            CheckSwsRegkey()
            'creates "SEQUEL ViewPoint\SequelWebServer\<swsUrl>" regkey if not there yet
            CheckSwsUrlRegkey(mvarSwsURL.OriginalString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads SWS_URL from the General key under the current user's software key. A missing key
    ''' makes OpenSubKey return Nothing so GetValue throws, which is logged; a missing value returns
    ''' Nothing; both cases end with "MISSING".
    ''' </summary>
    Public Function GetSwsUrl() As String

        Dim swshost As String = ""

        Try
            Using generalKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
                swshost = generalKey.GetValue("SWS_URL")
            End Using
            If swshost IsNot Nothing Then
                Return swshost
            End If
        Catch ex As Exception
            Dim msg As String = "modRegistry_GetSwsUrl failed: " & ex.Message.ToString
            VPConnector.DebugPrint(msg, True)
        End Try

        Return "MISSING"

    End Function


    ''' <summary>
    ''' Ends the server session when a token exists. Returns False only when the reply contains
    ''' "success":false written exactly so, without spaces, and then keeps the token; exceptions are
    ''' logged and, like the no-token case, still return True.
    ''' </summary>
    Public Function Logout() As Boolean
        Dim msg As String = "SWS Server Logout"
        VPConnector.DebugPrint(msg, True)

        Try
            If mvarAuthToken.Length > 0 Then
                Dim nvc As New Specialized.NameValueCollection()
                nvc.Add("func", "REMOTELOGOUT")
                nvc.Add("authToken", AuthToken)

                Dim responseBytes = WebClient.UploadValues(SwsUrl, "POST", nvc)

                Dim responseIn = New Text.UTF8Encoding().GetString(responseBytes)

                If responseIn.Contains("""success"":false") Then
                    GetSwsError(responseIn, True)
                    Return False
                End If

                ' The token is cleared and the ping stopped only after the server accepts the
                ' logout.
                mvarAuthToken = ""
                If keepAlive_Timer IsNot Nothing Then keepAlive_Timer.Stop()
                Return True
            End If
        Catch ex As Exception
            msg = "Error in Sws Server Logout"
            VPConnector.DebugPrint(msg, True)
            msg = ex.Message
            VPConnector.DebugPrint(msg, True)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Needs the parent key to exist; if OpenSubKey returns Nothing the exception is swallowed and
    ''' nothing is created. Registry names are case-insensitive, so this path's casing reaches the
    ''' same key as GetSwsUrl's.
    ''' </summary>
    Private Sub CheckSwsRegkey()
        'creates HKEY_CURRENT_USER\Software\Sequel ViewPoint\SequelWebServer if it not there.
        Try
            Dim spvKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Sequel ViewPoint", True)
            Dim swsKey As Microsoft.Win32.RegistryKey = spvKey.OpenSubKey("SequelWebServer", True)
            If swsKey Is Nothing Then
                swsKey = spvKey.CreateSubKey("SequelWebServer")
            End If
            If swsKey IsNot Nothing Then swsKey.Close()
            spvKey.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckSwsUrlRegkey(swsurl As String)
        'creates HKEY_CURRENT_USER\Software\Sequel ViewPoint\SequelWebServer\<sws URL value> if it not there.
        Try
            Dim spvKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Sequel ViewPoint\SequelWebServer", True)
            Dim swsKey As Microsoft.Win32.RegistryKey = spvKey.OpenSubKey(swsurl, True)
            If swsKey Is Nothing Then
                swsKey = spvKey.CreateSubKey(swsurl)
            End If
            If swsKey IsNot Nothing Then swsKey.Close()
            spvKey.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds a per-repository subkey under the URL key; if that URL key was never created or
    ''' mvarSwsURL is Nothing, the error is swallowed and nothing is created.
    ''' </summary>
    Friend Sub CheckSwsRepoRegkey(repo As String)
        'creates HKEY_CURRENT_USER\Software\Sequel ViewPoint\SequelWebServer\<sws URL value>\<repo name> if it not there.
        Try
            Dim swsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Sequel ViewPoint\SequelWebServer\" & mvarSwsURL.OriginalString, True)
            Dim repoKey As Microsoft.Win32.RegistryKey = swsKey.OpenSubKey(repo, True)
            If repoKey Is Nothing Then
                repoKey = swsKey.CreateSubKey(repo)
            End If
            If repoKey IsNot Nothing Then repoKey.Close()
            swsKey.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
