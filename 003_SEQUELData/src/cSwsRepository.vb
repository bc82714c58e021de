Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Web.HTTPUtility
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.JsonConvert
Imports Microsoft.Win32
Imports SEQUEL.Common.Utilities

Public Class cSwsRepository

    ''' <summary>
    ''' id is sent as repoId to REPOASSOCCREDENTIALS, and name is sent as repoName on nearly every
    ''' request. path is the repository's own prefix, removed from folder paths before they go to
    ''' the server. host is matched against the auth provider and is used to open the SEQUEL
    ''' connection.
    ''' </summary>
    Public id As Integer
    Public name As String
    Public path As String
    Public type As String
    Public host As String
    Public defCredId As Integer
    Public defCredAlias As String

    Private mvarCurrentFolder As String = "<none>"
    ''' <summary>
    ''' Nothing until the first successful LoadChildren, which replaces the whole list with the
    ''' parsed reply.
    ''' </summary>
    Private mvarCurrentFolderContents As List(Of FolderContentStruct)
    Private mvarSwsServer As cSwsServer
    Private mvarConnected As Boolean = False
    Private mvarLastSwsError As SwsErrorStruct
    ''' <summary>
    ''' Data sources granted during this session. PromptForDsCreds returns True at once for any
    ''' alias already in this list, and GetJdeDatasource starts from the stored entry when the alias
    ''' matches.
    ''' </summary>
    Private mvarDataSources As New List(Of DataSourceStruct)
    Private mvarSequelConnection As SEQUELconnection

    ''' <summary>
    ''' The sign-on last used for the repository, written by Show400login. repoId -1 means typed-in
    ''' or automatic credentials rather than a stored credential. AccessJdeDatasource reuses these
    ''' three values to get the host data-source key.
    ''' </summary>
    Private repoUsr As String = ""
    Private repoPwd As String = ""
    Private repoId As Integer = -1
    ''' <summary>
    ''' Show400login resets this to "" on every call. It becomes "error" when the credential list
    ''' cannot be loaded and "cancel" when the dialog is cancelled, and the loop in LoadChildren
    ''' reads it.
    ''' </summary>
    Private loginResult As String

    ''' <summary>
    ''' Stays Nothing until GetRepoCredentials succeeds. The login dialog lists these entries after
    ''' "Custom", so combo index n maps to element n-1.
    ''' </summary>
    Private mvarRepositoryCredentials As List(Of RepoCredentialStruct)

    Public ReadOnly Property DataSources As List(Of DataSourceStruct)
        Get
            Return mvarDataSources
        End Get
    End Property

    Public ReadOnly Property SequelConnection As SEQUELconnection
        Get
            Return mvarSequelConnection
        End Get
    End Property

    ''' <summary>
    ''' Setting this to False makes the next host operation go through Show400login again.
    ''' </summary>
    Public Property ConnectedTo400 As Boolean
        Get
            Return mvarConnected
        End Get
        Set(value As Boolean)
            mvarConnected = value
        End Set
    End Property

    Friend Property SwsServer As cSwsServer
        Get
            Return mvarSwsServer
        End Get
        Set(value As cSwsServer)
            mvarSwsServer = value
        End Set
    End Property

    Public Property CurrentFolder As String
        Get
            CurrentFolder = mvarCurrentFolder
        End Get
        Set(value As String)
            mvarCurrentFolder = value
        End Set
    End Property

    Public Property CurrentFolderContents As List(Of FolderContentStruct)
        Get
            CurrentFolderContents = mvarCurrentFolderContents
        End Get
        Set(value As List(Of FolderContentStruct))
            mvarCurrentFolderContents = value
        End Set
    End Property

    ''' <summary>
    ''' path is ByRef. On cancel it is overwritten with "cancel" so the caller can tell a cancel
    ''' from a failure, and on success it becomes CurrentFolder. With no auth token the method
    ''' returns False without contacting the server.
    ''' </summary>
    Public Function LoadChildren(Optional ByRef path As String = "", Optional extension As String = "") As Boolean
        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            If ConnectedTo400 = False Then
                ' Keeps prompting until sign-on succeeds. It stops when the dialog ends with Cancel,
                ' which sets loginResult to "cancel", or when no dialog can be shown ("error").
                Do While Show400login() = False
                    If loginResult = "error" Then Return False
                    If loginResult = "cancel" Then
                        path = "cancel"
                        Return False
                    End If
                Loop
            End If
            url = SwsServer.SwsUrl
            url &= "?func=GETREPOCHILDREN"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&repoName=" & UrlEncode(name)
            ' getExtensions expands shortcut types. "*ALL" becomes "", so include= is sent empty.
            url &= "&include=" & UrlEncode(getExtensions(extension))
            ' Only the first occurrence of the repository prefix is removed, and the match is
            ' case-sensitive. For example, Me.path "/repo" and path "/repo/a/b" give folderPath
            ' "/a/b". An empty path leaves out folderPath altogether.
            If path.Length > 0 Then url &= "&folderPath=" & UrlEncode(Replace(path, Me.path, "", 1, 1))

            Try
                Dim sResult As String = SwsServer.WebClient.DownloadString(url)
                mvarCurrentFolderContents = DeserializeObject(Of List(Of FolderContentStruct))(sResult)
                ' Item names come back URL-encoded, so UrlDecode is applied to each item's text.
                For Each item In mvarCurrentFolderContents
                    item.text = UrlDecode(item.text)
                Next

                ' Only reached after the reply has been parsed, so a failed listing leaves
                ' CurrentFolder unchanged.
                mvarCurrentFolder = path

                Return True
            Catch ex As Exception
                ' A WebException may carry the server's error body, which ParseWebException turns
                ' into a joblog. Any other exception only has its message logged.
                If TypeOf ex Is WebException Then
                    Dim edata = ParseWebException(ex, "GetGalrinorInfo")
                    DebugPrint(edata.joblog, True)
                Else
                    DebugPrint(ex.Message, True)
                End If
                Return False
            End Try
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Exposes the user-space location of a definition through ByRef string outputs. The outputs
    ''' are written only when lib is non-empty. When the definition's data source asks for a prompt
    ''' or is JDE, credentials must also be obtained, otherwise the result is False.
    ''' </summary>
    Public Function GetGalrinorInfoVb6(ByVal path As String, ByVal filename As String, ByRef UserSpaceSystem As String, ByRef UserSpaceLib As String, ByRef UserSpaceName As String, Optional ByVal owner As IWin32Window = Nothing) As Boolean
        Dim galrinorInfo As GalrinorFileStruct = GetGalrinorInfo(path, filename)

        Try
            If galrinorInfo.lib <> "" Then
                UserSpaceSystem = galrinorInfo.system
                UserSpaceLib = galrinorInfo.lib
                UserSpaceName = galrinorInfo.obj
                ' PromptForDsCreds returns True immediately for aliases already granted, so a
                ' repeated open of the same definition does not show the dialog again.
                If galrinorInfo.datasourceinfo.prompt Or galrinorInfo.datasourceinfo.isJde Then
                    If PromptForDsCreds(galrinorInfo.datasourceinfo, owner) = False Then
                        galrinorInfo = Nothing
                        Return False
                    End If
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits at the last "/". InStrRev is 1-based, so for "/a/b/f.galrinor" pos is 5, path is "/a/b"
    ''' and filename is "f.galrinor". With no "/" at all, pos is 0 and Substring throws, so the catch
    ''' returns Nothing.
    ''' </summary>
    Public Function GetGalrinorInfo(ByVal fullPath As String) As GalrinorFileStruct
        Dim path As String = ""
        Dim filename As String = ""
        Dim pos As Integer = -1

        Try
            pos = InStrRev(fullPath, "/")
            path = fullPath.Substring(0, pos - 1)
            filename = fullPath.Substring(pos)

            Return GetGalrinorInfo(path, filename)
        Catch ex As Exception
            DebugPrint("Error occurred in GetGalrinorInfo", True)
            DebugPrint(ex.Message, True)
            safeMsgbox("Error occurred in GetGalrinorInfo: " & ex.Message, MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Asks the server for the definition of one .galrinor file, including its permissions. The
    ''' returned structure carries success plus text, where text is either the decoded definition
    ''' text or a joblog describing the failure.
    ''' </summary>
    Public Function GetGalrinorInfo(ByVal path As String, ByVal filename As String) As GalrinorFileStruct
        Dim ioReturn As New GalrinorFileStruct

        Try
            ' With no auth token this block is skipped and the method ends with Return Nothing,
            ' not a structure whose success is False.
            If SwsServer.AuthToken.Length > 0 Then
                If ConnectedTo400 = False Then
                    If Show400login() = False Then
                        Return Nothing
                    End If
                End If

                Dim url As String
                Dim response As String

                url = SwsServer.SwsUrl
                url &= "?func=GETOBJDEFVPTWITHPERM"
                url &= "&authToken=" & SwsServer.AuthToken
                url &= "&repoName=" & UrlEncode(name)
                ' Both paths are lowercased before the prefix is removed, so the match ignores
                ' case, but the path sent is lowercased while the filename keeps its case. For
                ' example, Me.path "/Repo", path "/REPO/Sales" and filename "Q.galrinor" give
                ' "/sales/Q.galrinor".
                url &= "&galrinor=" & UrlEncode(Replace(path.ToLower, Me.path.ToLower, "", 1, 1) & "/" & filename)

                Try
                    response = SwsServer.WebClient.DownloadString(url)

                Catch ex As WebException
                    Dim edata = ParseWebException(ex, "GetGalrinorInfo")
                    ioReturn.success = False
                    ioReturn.text = edata.joblog
                    Return ioReturn
                End Try

                ' The server reports failure as the string "false" inside JSON. The raw text is
                ' checked before deserializing so an error reply is not parsed as a definition.
                If response.Contains("""success"":""false""") Then
                    Dim sError As SwsErrorStruct = SwsServer.GetSwsError(response, True)
                    ioReturn.success = False
                    ioReturn.text = sError.joblog
                    Return ioReturn
                Else
                    ' Deserializing replaces the whole structure, so the local fields (system from
                    ' host, file name, path and repository name) must be filled in after it.
                    ioReturn = DeserializeObject(Of GalrinorFileStruct)(response)
                    ioReturn.system = host
                    ioReturn.RepositoryFileName = filename
                    ioReturn.RepositoryFilePath = path
                    ioReturn.RepositoryName = name

                    ioReturn.text = HtmlDecode(ioReturn.text)

                    ' For the *LOCALSYS server the prompt flag is cleared, and the alias-based
                    ' PromptForDsCreds also treats *LOCALSYS as needing no credentials. A JDE data
                    ' source still gets prompted through isJde.
                    If ioReturn.server = "*LOCALSYS" Then
                        ioReturn.datasourceinfo.prompt = False
                    End If

                    ioReturn.success = True
                    Return ioReturn
                End If
            End If
        Catch ex As Exception
            DebugPrint("Error occurred in GetGalrinorInfo", True)
            DebugPrint(ex.Message, True)
            safeMsgbox("Error occurred in GetGalrinorInfo: " & ex.Message, MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            ioReturn.success = False
            Return ioReturn
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Only a ProtocolError comes with an HTTP response whose body can be read. That body is logged
    ''' and parsed by GetSwsError. For any other status, or if reading the body fails, the exception
    ''' message is logged and shown in a status message.
    ''' </summary>
    Public Function ParseWebException(ByVal e As WebException, ByVal functionName As String) As SwsErrorStruct
        If e.Status = WebExceptionStatus.ProtocolError Then
            ' Using disposes the response stream owner once the body has been read.
            Using response As WebResponse = e.Response
                Dim httpResponse As HttpWebResponse = response
                Dim statusCode As HttpStatusCode = httpResponse.StatusCode

                Try
                    Dim text As String
                    Using errorStream As New StreamReader(response.GetResponseStream())
                        text = errorStream.ReadToEnd()
                    End Using
                    DebugPrint("Error occurred in " & functionName, True)
                    DebugPrint(text, True)
                    Return SwsServer.GetSwsError(text, True)
                Catch ex As Exception
                    ' Error occurred reading web response, just ignore this exception.
                End Try
            End Using
        End If

        DebugPrint("Error occurred in " & functionName, True)
        DebugPrint(e.Message, True)
        safeMsgbox("Error occurred in " & functionName & ": " & e.Message, MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
    End Function

    ''' <summary>
    ''' Entry point by alias. The special aliases *LOCAL, *SEQUEL and *LOCALSYS need no credentials,
    ''' and aliases granted earlier are accepted as they are. Otherwise the data source is looked up
    ''' on the server, which supplies dsId and jdeUrl, and the structure overload is called.
    ''' </summary>
    Public Function PromptForDsCreds(ByVal dsAlias As String, ByVal isJde As Boolean, Optional ByVal owner As IWin32Window = Nothing) As Boolean
        Select Case dsAlias
            Case "*LOCAL", "*SEQUEL", "*LOCALSYS"
                Return True

            Case Else

        End Select

        For Each ds In mvarDataSources
            If ds.dsAlias = dsAlias Then
                Return True
            End If
        Next

        Dim dsStruct As New DataSourceStruct
        dsStruct.dsAlias = dsAlias
        dsStruct.isJde = isJde
        ' GetJdeDatasource reports server failures by raising error 9999, so such failures
        ' propagate to the caller of this method.
        If GetJdeDatasource(dsStruct) Then
            Return PromptForDsCreds(dsStruct, owner)
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Flow: return True when neither a prompt nor JDE is needed. For an alias already granted,
    ''' only ask again for the JDE environment and role, unless jdeSkipPrompt is set. Otherwise load
    ''' the credentials, show the login dialog and sign on through OverrideSequelHostsFile. For JDE,
    ''' also get a data-source key, the environment list and the choice of environment and role.
    ''' Finally record ds in mvarDataSources.
    ''' </summary>
    Public Function PromptForDsCreds(ByRef ds As DataSourceStruct, Optional ByVal owner As IWin32Window = Nothing) As Boolean
        If ds.prompt = False And ds.isJde = False Then
            Return True
        End If

        ' The list is indexed rather than walked with For Each so that passing mvarDataSources(x)
        ' ByRef writes the chosen environment and role back into the stored entry.
        For x = 0 To mvarDataSources.Count - 1
            If mvarDataSources(x).dsAlias = ds.dsAlias Then
                If mvarDataSources(x).isJde = True And mvarDataSources(x).jdeSkipPrompt = False Then
                    'Add the entry to the registry if it doesn't exist
                    If PromptForJdeEnvironmentAndRole(mvarDataSources(x), owner) = False Then
                        DebugPrint("Call to PromptForJdeEnvironmentAndRole returned False.", True)
                        Return False
                    End If
                    If mvarSequelConnection.SetJdeEnvironmentAndRole(mvarDataSources(x).dsAlias, "", "", mvarDataSources(x).jdeEnvironment, mvarDataSources(x).jdeRole, mvarDataSources(x).jdeUrl) = False Then
                        DebugPrint("Call to SetJdeEnvironmentAndRole returned False.", True)
                        Return False
                    End If
                End If
                Return True
            End If
        Next

        Try
            ' If the repository credential list cannot be loaded, the prompt ends with False
            ' before any dialog is shown.
            If mvarRepositoryCredentials Is Nothing Then
                If GetRepoCredentials() = False Then
                    Return False
                End If
            End If

            ' Returns Nothing when the reply cannot be parsed, and then only "Custom" is offered
            ' in the combo.
            Dim dsCredentials = GetDsCredentials(ds.dsId)

            Using frm As New frmLoginRepository
            frm.Text = "Access to " & ds.dsAlias
            If ds.isJde Then
                frm.Text &= " (JDE)"
            End If

            ' Index 0 is "Custom", meaning a typed user and password, and index n is
            ' dsCredentials(n-1). The entry flagged as default is preselected, and the last one
            ' wins if several are flagged. For example, the list [A, B default] gives "Custom",
            ' "A", "B (Default)" with SelectedIndex 2.
            With frm.cboCredentials
                Dim selIdx As Integer = 0
                Dim newIdx As Integer = 0
                .Items.Clear()
                .Items.Add("Custom")

                If dsCredentials Is Nothing Then
                    .SelectedIndex = 0
                Else
                    For Each dsc In dsCredentials
                        newIdx += 1

                        Dim lbl = dsc.alias
                        If dsc.isDefault = True Then
                            lbl &= " (Default)"
                            selIdx = newIdx
                        End If

                        .Items.Add(lbl)
                    Next

                    .SelectedIndex = selIdx
                End If
            End With

            frm.Initialize(Me)
            If frm.ShowDialog(owner) = Windows.Forms.DialogResult.OK Then

                Dim pwd As String = ""
                Dim usr As String = ""
                Dim credId As Integer = -1

                If frm.cboCredentials.SelectedIndex = 0 Then
                    pwd = frm.txtPwd.Text.Trim()
                    usr = frm.txtUser.Text.Trim()
                Else
                    ' The index is reduced by one to skip "Custom". GetCredentialDetails fills in
                    ' the decrypted password, and it raises on failure, which ends in the outer
                    ' Catch with a status message.
                    Dim cred = dsCredentials(frm.cboCredentials.SelectedIndex - 1)
                    GetCredentialDetails(cred)

                    usr = Trim(cred.username)
                    pwd = Trim(cred.password)
                    credId = cred.id
                End If

                ' Both user and password must be non-empty after trimming. If either is blank, the
                ' result is False with no message.
                If pwd.Length > 0 And usr.Length > 0 Then
                    Dim token As String
                    Try
                        token = ""
                        ' The password is encrypted with SwsServer.EncryptString before it is
                        ' handed over. token is ByRef, and when the override fails it holds the
                        ' text that is shown to the user.
                        If mvarSequelConnection.OverrideSequelHostsFile(ds.dsAlias, usr, SwsServer.EncryptString(pwd), token) Then
                            If ds.isJde Then
                                ' A structure that arrives without jdeUrl has not been looked up
                                ' yet, so GetJdeDatasource fills in jdeUrl and dsId first.
                                If ds.jdeUrl Is Nothing Then
                                    If GetJdeDatasource(ds) = False Then
                                        Return False
                                    End If
                                End If

                                Dim userDsKey As String = ""
                                ' Getting the key takes two steps. First a key is obtained for the
                                ' host system using the repository sign-on that Show400login
                                ' stored. That key is then passed as hostDsKey when the JDE data
                                ' source is accessed with the chosen credentials, and the
                                ' resulting dsKey lists the environments.
                                userDsKey = AccessJdeDatasource(mvarSequelConnection.SystemName, repoId, repoUsr, SwsServer.EncryptString(repoPwd))
                                ds.dsKey = AccessJdeDatasource(ds.dsAlias, credId, usr, SwsServer.EncryptString(pwd), userDsKey)
                                ds.jdeEnvRoleList = GetJdeEnvironments(ds.dsAlias, usr, ds.dsKey)

                                If PromptForJdeEnvironmentAndRole(ds, owner) = False Then
                                    DebugPrint("Call to PromptForJdeEnvironmentAndRole returned False.", True)
                                    Return False
                                End If
                                If mvarSequelConnection.SetJdeEnvironmentAndRole(ds.dsAlias, "", "", ds.jdeEnvironment, ds.jdeRole, ds.jdeUrl) = False Then
                                    DebugPrint("Call to SetJdeEnvironmentAndRole returned False.", True)
                                    Return False
                                End If
                            End If
                            ' The data source is added only after every step has succeeded, so a
                            ' failed or cancelled attempt prompts again next time.
                            mvarDataSources.Add(ds)
                            Return True
                        Else
                            safeMsgbox(token, MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
                            Return False
                        End If
                    Catch ex As Exception

                        Return False
                    End Try
                Else

                    Return False
                End If
            Else
                DebugPrint("User may have cancelled frmLoginRepository", True)
                Return False
            End If
            End Using
        Catch ex As Exception
            DebugPrint("Error occurred in PromptForDsCreds", True)
            DebugPrint(ex.Message, True)
            safeMsgbox("Error occurred in PromptForDsCreds: " & ex.Message, MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ds is ByRef so the selected environment and role flow back to the caller. When no
    ''' environment is set yet, the dialog is prefilled from the registry. After OK, the choice is
    ''' saved to the registry for the next session. Any failure is raised as error 9999.
    ''' </summary>
    Private Function PromptForJdeEnvironmentAndRole(ByRef ds As DataSourceStruct, Optional ByVal owner As IWin32Window = Nothing) As Boolean
        DebugPrint("Calling PromptForJdeEnvironmentAndRole.", True)
        Try
            Using frmEnvRole As New frmLoginJde

            If ds.jdeEnvironment = "" Then
                ' The registry helper reads saved values only when both strings passed in are
                ' empty. If a role is already set but the environment is not, this call writes
                ' instead of reading.
                jdeEnvRoleRegistryKey(ds, ds.jdeEnvironment, ds.jdeRole)
            End If

            frmEnvRole.Initialize(ds)
            If frmEnvRole.ShowDialog(owner) = Windows.Forms.DialogResult.OK Then
                ds.jdeEnvironment = frmEnvRole.SelectedEnvironment
                ds.jdeRole = frmEnvRole.SelectedRole
                DebugPrint("Calling PromptForJdeEnvironmentAndRole - success.", True)
                jdeEnvRoleRegistryKey(ds, frmEnvRole.SelectedEnvironment, frmEnvRole.SelectedRole)
                Return True
            Else
                DebugPrint("User cancelled PromptForJdeEnvironmentAndRole.", True)
                Return False
            End If
            End Using
        Catch ex As Exception
            DebugPrint("Calling PromptForJdeEnvironmentAndRole - fail. " & ex.Message, True)
            Err.Raise(9999, , "Error in PromptForJdeEnvironmentAndRole. " & ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Downloads one repository file to local disk and returns the local path, or Nothing on any
    ''' failure or when there is no auth token. Every "*REPOSITORY" in the path is removed, ignoring
    ''' case, so "*REPOSITORY/a/b.txt" becomes "/a/b.txt".
    ''' </summary>
    Public Function GetWindowsFile(ByVal fullpath As String, Optional ByVal saveLocation As String = "") As String
        Dim localfile As String
        Dim url As String

        Try
            If SwsServer.AuthToken.Length > 0 Then
                If fullpath.StartsWith("*REPOSITORY", StringComparison.CurrentCultureIgnoreCase) Then
                    fullpath = Replace(fullpath, "*REPOSITORY", "", 1, -1, CompareMethod.Text)
                End If

                If ConnectedTo400 = False Then
                    If Show400login() = False Then
                        Return Nothing
                    End If
                End If

                url = SwsServer.SwsUrl
                url &= "?func=GETFILECONTENT"
                url &= "&authToken=" & SwsServer.AuthToken
                url &= "&repoName=" & UrlEncode(name)
                url &= "&filePath=" & UrlEncode(fullpath)

                ' Without a save location the file goes to a random name under the temp ViewPoint
                ' folder, and it is not deleted here.
                If saveLocation = "" Then
                    localfile = CreateTempFile()
                Else
                    localfile = saveLocation
                End If
                SwsServer.WebClient.DownloadFile(url, localfile)

                Return localfile
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' CreateDirectory does nothing when the folder already exists. GetRandomFileName only makes up
    ''' a name, so DownloadFile is what creates the file.
    ''' </summary>
    Private Function CreateTempFile() As String
        Dim sReturn As String = ""

        Dim localFolder As String = IO.Path.GetTempPath & "ViewPoint\"
        Directory.CreateDirectory(localFolder)
        sReturn = IO.Path.GetRandomFileName
        sReturn = localFolder & sReturn

        Return sReturn
    End Function

    ''' <summary>
    ''' There are two paths. If the server's auth provider names this repository's host, the server
    ''' sign-on is reused without a dialog. Otherwise the user picks stored credentials or types
    ''' them. Success stores the SEQUELconnection, links it back to this repository, records the
    ''' repository sign-on and calls CheckSwsRepoRegkey.
    ''' </summary>
    Public Function Show400login(Optional ByVal owner As IWin32Window = Nothing) As Boolean
        loginResult = ""

        ' Group 1 is the text after "ibmi_", compared with host after trimming and ignoring case.
        ' For example, provider "IBMi_SYSA" with host "sysa" matches.
        Dim rgx As Match = Regex.Match(mvarSwsServer.AuthProvider, "ibmi_(.*)", RegexOptions.IgnoreCase)
        If rgx.Groups.Count > 1 Then
            If String.Compare(rgx.Groups(1).Value.Trim(), host, True) = 0 Then
                Try
                    ' ACCESSTOREPO gets the encrypted password, while Connections.Add is given the
                    ' plain one. If this path throws or Connections.Add returns Nothing, control
                    ' falls through to the dialog.
                    If LoginToRepository(mvarSwsServer.AuthUser, SwsServer.EncryptString(mvarSwsServer.AuthPwd)) Then

                        Dim sequelConnect As SEQUELconnection = VPConnector.Connections.Add(host, mvarSwsServer.AuthUser, mvarSwsServer.AuthPwd, "*SEQUEL")
                        If sequelConnect Is Nothing Then

                        Else
                            sequelConnect.SwsRepository = Me
                            mvarSequelConnection = sequelConnect

                            ConnectedTo400 = True

                            repoUsr = mvarSwsServer.AuthUser
                            repoPwd = mvarSwsServer.AuthPwd
                            ' -1 marks that no stored credential was used for this sign-on.
                            repoId = -1

                            SwsServer.CheckSwsRepoRegkey(name)
                            Return ConnectedTo400
                        End If

                    End If
                Catch ex As Exception

                End Try
            End If
        End If

        Dim pwd As String = ""
        Dim usr As String = ""


        ' On "error", the loop in LoadChildren stops instead of showing the dialog again.
        If mvarRepositoryCredentials Is Nothing Then
            If GetRepoCredentials() = False Then
                loginResult = "error"
                Return False
            End If
        End If

        Using frm As New frmLoginRepository
        frm.Text = "Access to " & name

        With frm.cboCredentials
            Dim selIdx As Integer = 0
            Dim newIdx As Integer = 0
            .Items.Clear()
            .Items.Add("Custom")
            For Each rc As RepoCredentialStruct In mvarRepositoryCredentials

                newIdx += 1

                Dim lbl = rc.alias
                If rc.isDefault = True Then
                    lbl &= " (Default)"
                    selIdx = newIdx
                End If

                .Items.Add(lbl)
            Next

            .SelectedIndex = selIdx
        End With

        ' Cleared before the dialog so that any failure below leaves the repository marked as not
        ' connected.
        ConnectedTo400 = False

        frm.Initialize(Me)
        If frm.ShowDialog(owner) = Windows.Forms.DialogResult.OK Then

            If frm.cboCredentials.SelectedIndex = 0 Then
                pwd = frm.txtPwd.Text.Trim()
                usr = frm.txtUser.Text.Trim()
                repoId = -1
            Else
                Dim cred = mvarRepositoryCredentials(frm.cboCredentials.SelectedIndex - 1)
                GetCredentialDetails(cred)

                usr = Trim(cred.username)
                pwd = Trim(cred.password)
                repoId = cred.id
            End If

            ' Stored before the sign-on is attempted, so these values change even when the login
            ' then fails.
            repoUsr = usr
            repoPwd = pwd

            If pwd.Length > 0 And usr.Length > 0 Then
                Try
                    If LoginToRepository(usr, SwsServer.EncryptString(pwd)) Then
                        Dim sequelConnect As SEQUELconnection = VPConnector.Connections.Add(host, usr, pwd, "*SEQUEL")

                        If sequelConnect IsNot Nothing Then
                            sequelConnect.SwsRepository = Me
                            mvarSequelConnection = sequelConnect
                            ConnectedTo400 = True
                        End If

                    End If
                Catch ex As Exception
                End Try
            End If


        Else
            ' Only an explicit Cancel sets "cancel". Any other non-OK result leaves loginResult as
            ' "", and LoadChildren shows the dialog again.
            If frm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                loginResult = "cancel"
            End If
        End If
        End Using

        If ConnectedTo400 Then
            SwsServer.CheckSwsRepoRegkey(name)
        End If

        Return ConnectedTo400
    End Function

    ''' <summary>
    ''' Shape of the GETDATASOURCE reply. GetJdeDatasource reads only id and url.
    ''' </summary>
    Private Structure AccessJdeDatasourceStruct
        Dim id As Integer
        Dim [alias] As String
        Dim driver As String
        Dim url As String
    End Structure


    ''' <summary>
    ''' Shape of the ACCESSTODS reply. Only dsKey is used.
    ''' </summary>
    Private Structure AccessJdeStruct
        Dim id As Integer
        Dim dsKey As String
    End Structure

    ''' <summary>
    ''' Serves both the credential lists and the GETCREDENTIAL reply. Entries are picked by combo
    ''' index minus one, and GetCredentialDetails stores the decrypted password back into the chosen
    ''' entry.
    ''' </summary>
    Public Structure RepoCredentialStruct

        Public success As Boolean
        Public id As Integer
        Public [alias] As String
        Public username As String
        Public isDefault As Boolean
        Public password As String
    End Structure

    ''' <summary>
    ''' Fills the cached repository credential list. DownloadString is outside the Try, so network
    ''' errors propagate to the caller. A reply that does not parse as a list goes to GetSwsError,
    ''' and the result is False.
    ''' </summary>
    Private Function GetRepoCredentials() As Boolean
        DebugPrint("Calling GetRepoCredentials", True)

        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            Dim returnJson As String

            url = SwsServer.SwsUrl
            url &= "?func=REPOASSOCCREDENTIALS"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&repoId=" & id

            returnJson = SwsServer.WebClient.DownloadString(url)

            Try
                mvarRepositoryCredentials = DeserializeObject(Of List(Of RepoCredentialStruct))(returnJson)
            Catch ex As Exception
                SwsServer.GetSwsError(returnJson, True)
                Return False
            End Try

            DebugPrint("Calling GetRepoCredentials - success", True)

            Return True
        Else
            DebugPrint("GetRepoCredentials returned False", True)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same request pattern as GetRepoCredentials, keyed by data-source id, but the list is
    ''' returned rather than cached. Nothing means there is no token or the reply did not parse.
    ''' </summary>
    Public Function GetDsCredentials(ByVal DsId As Integer) As List(Of RepoCredentialStruct)
        DebugPrint("Calling GetDsCredentials", True)

        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            Dim returnJson As String

            url = SwsServer.SwsUrl
            url &= "?func=DSASSOCCREDENTIALS"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&dsId=" & DsId

            returnJson = SwsServer.WebClient.DownloadString(url)

            Try
                Return DeserializeObject(Of List(Of RepoCredentialStruct))(returnJson)
            Catch ex As Exception
                SwsServer.GetSwsError(returnJson, False)
                Return Nothing
            End Try
        Else
            DebugPrint("GetDsCredentials returned NOTHING", True)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Fetches one credential by id. The reply must contain both username and password, and only
    ''' the password is copied back, decrypted with SwsServer.DecryptString, so the username from
    ''' the list entry is kept. Every failure is raised as error 9999.
    ''' </summary>
    Private Function GetCredentialDetails(ByRef cred As RepoCredentialStruct) As Boolean
        Dim jde As RepoCredentialStruct

        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            Dim returnJson As String

            url = SwsServer.SwsUrl
            url &= "?func=GETCREDENTIAL"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&id=" & cred.id

            returnJson = SwsServer.WebClient.DownloadString(url)

            Try
                jde = DeserializeObject(Of RepoCredentialStruct)(returnJson)
            Catch ex As Exception
                SwsServer.GetSwsError(returnJson, True)
                Err.Raise(9999, , "Error in GetCredentialDetails.")
                Return False
            End Try

            If jde.username Is Nothing Or jde.password Is Nothing Then
                DebugPrint("Calling GetCredentialDetails - fail.", True)
                Err.Raise(9999, , "Error in GetCRedentialDetails.")
                Return False
            Else
                cred.password = SwsServer.DecryptString(jde.password)
                Return True
            End If
        Else
            DebugPrint("Calling GetCredentialDetails - fail.", True)
            Err.Raise(9999, , "Error in GetCredentialDetails.")
            Return False
        End If
    End Function


    ''' <summary>
    ''' The caller passes an already encrypted password, which is URL-encoded here before
    ''' UploadValues form-encodes the body. Success requires the literal text {"success":true} with
    ''' a boolean true, unlike the string "true" checked by the other calls.
    ''' </summary>
    Public Function LoginToRepository(ByVal user As String, ByVal pwd As String) As Boolean
        Dim up As New Specialized.NameValueCollection
        up.Add("func", "ACCESSTOREPO")
        up.Add("authToken", SwsServer.AuthToken)
        up.Add("repoName", name)
        up.Add("username", user)
        up.Add("password", UrlEncode(pwd))
        up.Add("credId", "-1")

        Try
            Dim resp = SwsServer.WebClient.UploadValues(SwsServer.SwsUrl, "POST", up)

            Dim replyS = (New Text.UTF8Encoding).GetString(resp)
            If replyS.ToString.Contains("{""success"":true}") Then

                Return True
            Else
                Dim serr As SwsErrorStruct = SwsServer.GetSwsError(replyS, True)
                Return False
            End If
        Catch ex As Exception
            ' Exceptions are routed through ParseWebException so the server's joblog can be
            ' logged.
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ds is ByRef. If its alias is already in mvarDataSources, ds is first replaced by the stored
    ''' entry (the last match wins). The server then supplies jdeUrl and dsId. A lookup or parse
    ''' failure is raised as error 9999.
    ''' </summary>
    Friend Function GetJdeDatasource(ByRef ds As DataSourceStruct) As Boolean
        DebugPrint("Calling GetJdeDatasource", True)
        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            Dim returnJson As String

            For Each tmpDs In mvarDataSources
                If tmpDs.dsAlias = ds.dsAlias Then
                    ds = tmpDs
                End If
            Next

            url = SwsServer.SwsUrl
            url &= "?func=GETDATASOURCE"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&alias=" & UrlEncode(ds.dsAlias)


            ' Outside the Try, so network errors reach the caller as they are.
            returnJson = SwsServer.WebClient.DownloadString(url)

            Try
                Dim aJstruct As AccessJdeDatasourceStruct = DeserializeObject(Of AccessJdeDatasourceStruct)(returnJson)
                ds.jdeUrl = aJstruct.url
                ds.dsId = aJstruct.id
                DebugPrint("Calling GetJdeDatasource - success", True)
                Return True
            Catch ex As Exception
                SwsServer.GetSwsError(returnJson, True)
                Err.Raise(9999, , "Error in GetJdeDatasource.")
                Return False
            End Try
        Else
            DebugPrint("Error in GetJdeDatasource.", True)
            Err.Raise(9999, , "Error in GetJdeDatasource.")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Asks the server for a data-source key with save=true. hostDsKey is added only when
    ''' non-empty, so the first call for the host system leaves it out. credId is -1 for typed-in
    ''' credentials. On parse failure the reply goes to GetSwsError and error 9999 is raised.
    ''' </summary>
    Private Function AccessJdeDatasource(ByVal dsalias As String, ByVal credid As Integer, ByVal usr As String, ByVal pwd As String, Optional ByVal hostdskey As String = "") As String

        DebugPrint("Calling AccessJdeDatasource", True)
        Dim up As New Specialized.NameValueCollection
        up.Add("func", "ACCESSTODS")
        up.Add("authToken", SwsServer.AuthToken)
        up.Add("dsAlias", dsalias)
        up.Add("noCredential", "false")
        up.Add("credId", credid)
        up.Add("username", usr)
        up.Add("password", pwd)
        up.Add("save", "true")
        If hostdskey <> "" Then
            up.Add("hostDsKey", hostdskey)
        End If

        Dim resp = SwsServer.WebClient.UploadValues(SwsServer.SwsUrl, "POST", up)

        Dim replyS = (New Text.UTF8Encoding).GetString(resp)
        Try
            Dim aJstruct As AccessJdeStruct = DeserializeObject(Of AccessJdeStruct)(replyS.ToString)
            DebugPrint("Calling AccessJdeDatasource - success.", True)

            Return aJstruct.dsKey
        Catch ex As Exception
            SwsServer.GetSwsError(replyS.ToString, True)

            Err.Raise(9999, , "Error in AccessJdeDatasource.")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists the JDE environments and roles for a data-source key taken from AccessJdeDatasource.
    ''' The result feeds frmLoginJde through ds.jdeEnvRoleList.
    ''' </summary>
    Private Function GetJdeEnvironments(ByVal DsAlias As String, userid As String, DsKey As String) As List(Of JdeEnvironmentStruct)
        DebugPrint("Calling GetJdeEnvironments", True)
        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String
            Dim returnJson As String


            url = SwsServer.SwsUrl
            url &= "?func=LISTENVIRONMENTS"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&dsKey=" & DsKey


            returnJson = SwsServer.WebClient.DownloadString(url)

            Try
                'listEnvironments
                Return DeserializeObject(Of List(Of JdeEnvironmentStruct))(returnJson)
            Catch ex As Exception
                SwsServer.GetSwsError(returnJson, True)
                Err.Raise(9999, , "Error in GetJdeEnvironments.")
                Return Nothing
            End Try
        Else
            DebugPrint("Calling AccessJdeDatasource - failed.", True)
            Err.Raise(9999, , "Error in GetJdeEnvironments.")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Set only by the delete, create, rename and copy calls when the server reports failure, and
    ''' kept until the next such failure.
    ''' </summary>
    Public ReadOnly Property LastSwsError As SwsErrorStruct
        Get
            Return mvarLastSwsError
        End Get
    End Property


    ''' <summary>
    ''' Only a reply containing "success":"false" counts as failure, so any other reply returns
    ''' True. With no auth token no request is sent and the result is True. userObjDeleteFlag is
    ''' sent as "True" or "False".
    ''' </summary>
    Public Function deleteVPTobj(ByVal filePath As String, ByVal userObjDeleteFlag As Boolean) As Boolean
        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String

            If ConnectedTo400 = False Then
                If Show400login() = False Then
                    Return False
                End If
            End If

            url = SwsServer.SwsUrl
            url &= "?func=DELETEVPTFILE"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&repoName=" & UrlEncode(name)
            url &= "&filePath=" & UrlEncode(filePath)
            url &= "&deleteobj=" & userObjDeleteFlag

            Try
                Dim response As String

                response = SwsServer.WebClient.DownloadString(url)
                If response.Contains("""success"":""false""") Then
                    mvarLastSwsError = SwsServer.GetSwsError(response, True)
                    Return False
                End If
            Catch ex As Exception
                Dim edata = ParseWebException(ex, "GetGalrinorInfo")
                DebugPrint(edata.joblog, True)
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Follows the same rules as deleteVPTobj: only "success":"false" is treated as failure, and
    ''' without a token the result is True.
    ''' </summary>
    Public Function deleteRepoFile(ByVal filePath As String) As Boolean
        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String

            If ConnectedTo400 = False Then
                If Show400login() = False Then
                    Return False
                End If
            End If

            url = SwsServer.SwsUrl
            url &= "?func=DELETEREPOFILE"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&repoName=" & UrlEncode(name)
            url &= "&filePath=" & UrlEncode(filePath)


            Try
                Dim response As String

                response = SwsServer.WebClient.DownloadString(url)
                If response.Contains("""success"":""false""") Then
                    mvarLastSwsError = SwsServer.GetSwsError(response, True)
                    Return False
                End If
            Catch ex As Exception
                Dim edata = ParseWebException(ex, "GetGalrinorInfo")
                DebugPrint(edata.joblog, True)
                Return False
            End Try
        End If

        Return True
    End Function
    Private Function getExtensions(ByVal tagExten As String) As String
        ' Desc        : Convert app type to extension to allow for multiple extensions for some app types.
        '             : Some tagAppTypes contain multiple extensions (e.g. pdf for MFS is pdf,bin)
        ' Return      : For most extensions just the extension.
        ' Note        : can be case select if more than one extensions exists for the tagAppType.
        getExtensions = tagExten
        ' Examples: "xls" becomes "xls, xlsx", and "ViewPoint*All" becomes the ten vpt types. Any
        ' other value passes through unchanged, and "*ALL" becomes "", which LoadChildren sends as
        ' an empty include.
        Select Case tagExten
            Case "*ALL"
                Return ""
            Case "xls"
                Return "xls, xlsx"
            Case "txt"
                Return "txt,rtf, xml, csv"
            Case "html"
                Return "html, htm"
            Case "job"
                Return "job, swssecurity"
            Case "ViewPoint*All"
                Return "vptview, vptscript, vptscriptv, vptdash, vptchart, vptreport, vptreporth, vpttableh, vpttablec, vptapp"
            Case Else
                Return tagExten
        End Select
    End Function

    ''' <summary>
    ''' The key lives under HKEY_CURRENT_USER at SOFTWARE\Sequel ViewPoint\SequelWebServer\&lt;SWS
    ''' URL&gt;\&lt;repository name&gt;\&lt;alias&gt;. When both ByRef strings are empty, saved
    ''' values are read into them. Otherwise they are written, and a missing alias subkey is created
    ''' only when both are non-empty. Failures are raised as error 9999.
    ''' </summary>
    Private Sub jdeEnvRoleRegistryKey(ByVal ds As DataSourceStruct, Optional ByRef SelectedEnvironment As String = "", Optional ByRef SelectedRole As String = "")
        Dim jdeEnvRoleRegKey As String = "SOFTWARE\Sequel ViewPoint\SequelWebServer\" & SwsServer.GetSwsUrl() & "\" & name
        Try
            Using swskey As RegistryKey = Registry.CurrentUser.OpenSubKey(jdeEnvRoleRegKey, writable:=True)
            Dim dsAlias As RegistryKey = swskey.OpenSubKey(ds.dsAlias, writable:=True)

            If dsAlias Is Nothing Then
                If SelectedEnvironment <> "" And SelectedRole <> "" Then
                    dsAlias = swskey.CreateSubKey(ds.dsAlias)
                    ' The values are written through the new subkey, which has write access.
                    dsAlias.SetValue("SelectedEnvironment", SelectedEnvironment)
                    dsAlias.SetValue("SelectedRole", SelectedRole)
                End If
            Else
                If SelectedEnvironment = "" And SelectedRole = "" Then
                    ' GetValue returns Nothing for a missing value, so the caller may get Nothing
                    ' instead of "".
                    SelectedEnvironment = CType(dsAlias.GetValue("SelectedEnvironment"), String)
                    SelectedRole = CType(dsAlias.GetValue("SelectedRole"), String)
                Else
                    dsAlias.SetValue("SelectedEnvironment", SelectedEnvironment)
                    dsAlias.SetValue("SelectedRole", SelectedRole)
                End If
            End If
            ' The alias subkey is closed explicitly, while the Using block closes the repository
            ' key.
            If dsAlias IsNot Nothing Then dsAlias.Close()
            End Using
        Catch ex As Exception
            DebugPrint("Sub jdeEnvRoleRegistryKey failed: " & ex.Message, True)
            Err.Raise(9999, , "Error in EnvRole key registration. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' No sign-on check is made here. Success requires "success":"true" in the reply. If the GET
    ''' throws, the same function is retried as a POST form by LegacyCreateNewFolder.
    ''' </summary>
    Public Function createNewFolder(folderPath As String) As Boolean
        Dim url As String

        url = SwsServer.SwsUrl
        url &= "?func=CREATEFOLDER"
        url &= "&authToken=" & SwsServer.AuthToken
        url &= "&repoName=" & UrlEncode(name)
        url &= "&filePath=" & UrlEncode(folderPath)

        Try
            Dim response As String

            response = SwsServer.WebClient.DownloadString(url)
            If response.Contains("""success"":""true""") Then
                Return True
            Else
                mvarLastSwsError = SwsServer.GetSwsError(response, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return LegacyCreateNewFolder(folderPath)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as createNewFolder. A thrown request falls back to the POST form through
    ''' LegacyRenameRepoFolder.
    ''' </summary>
    Public Function renameRepoFolder(folderPath As String, newFolderName As String) As Boolean
        Dim url As String

        url = SwsServer.SwsUrl
        url &= "?func=RENAMEFOLDER"
        url &= "&authToken=" & SwsServer.AuthToken
        url &= "&repoName=" & UrlEncode(name)
        url &= "&filePath=" & UrlEncode(folderPath)
        url &= "&newName=" & UrlEncode(newFolderName)

        Try
            Dim response As String

            response = SwsServer.WebClient.DownloadString(url)
            If response.Contains("""success"":""true""") Then
                Return True
            Else
                mvarLastSwsError = SwsServer.GetSwsError(response, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return LegacyRenameRepoFolder(folderPath, newFolderName)
        End Try
    End Function
    ''' <summary>
    ''' Copies between repositories named by the caller, not necessarily this one. The copy never
    ''' overwrites, and it creates missing target folders ("False" and "True" from
    ''' Boolean.FalseString and Boolean.TrueString). An exception falls back to
    ''' LegacyCopyRepoFolder.
    ''' </summary>
    Public Function copyRepoFolder(sourceRepoName As String, sourceFolderPath As String, targetRepoName As String, targetFolderPath As String) As Boolean
        Dim url As String

        url = SwsServer.SwsUrl
        url &= "?func=COPYREPOFOLDER"
        url &= "&authToken=" & SwsServer.AuthToken
        url &= "&sourceRepoName=" & UrlEncode(sourceRepoName)
        url &= "&sourceFolderPath=" & UrlEncode(sourceFolderPath)
        url &= "&targetRepoName=" & UrlEncode(targetRepoName)
        url &= "&targetFolderPath=" & UrlEncode(targetFolderPath)
        url &= "&overwrite=" & [Boolean].FalseString
        url &= "&createPath=" & [Boolean].TrueString

        Try
            Dim response As String

            response = SwsServer.WebClient.DownloadString(url)
            If response.Contains("""success"":""true""") Then
                Return True
            Else
                mvarLastSwsError = SwsServer.GetSwsError(response, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            Return LegacyCopyRepoFolder(sourceRepoName, sourceFolderPath, targetRepoName, targetFolderPath)
        End Try
    End Function

    ''' <summary>
    ''' By default both the user objects and the jobs under the folder are deleted. As with the
    ''' other delete calls, only "success":"false" counts as failure, and without a token the result
    ''' is True.
    ''' </summary>
    Public Function deleteRepoFolder(folderPath As String, Optional userObjDeleteFlag As Boolean = True, Optional jobsDeleteFlag As Boolean = True) As Boolean

        If SwsServer.AuthToken.Length > 0 Then
            Dim url As String

            If ConnectedTo400 = False Then
                If Show400login() = False Then
                    Return False
                End If
            End If

            url = SwsServer.SwsUrl
            url &= "?func=DELETEFOLDER"
            url &= "&authToken=" & SwsServer.AuthToken
            url &= "&repoName=" & UrlEncode(name)
            url &= "&filePath=" & UrlEncode(folderPath)
            url &= "&deleteObjects=" & userObjDeleteFlag
            url &= "&deleteJobs=" & jobsDeleteFlag

            Try
                Dim response As String

                response = SwsServer.WebClient.DownloadString(url)
                If response.Contains("""success"":""false""") Then
                    mvarLastSwsError = SwsServer.GetSwsError(response, True)
                    Return False
                End If
            Catch ex As Exception
                Dim edata = ParseWebException(ex, "GetGalrinorInfo")
                DebugPrint(edata.joblog, True)
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' The legacy forms send the same functions as a POST body. They succeed only when the reply
    ''' contains the exact compact object {"success":"true"}.
    ''' </summary>
    Public Function LegacyCreateNewFolder(ByVal folderPath As String) As Boolean
        Dim up As New Specialized.NameValueCollection
        up.Add("func", "CREATEFOLDER")
        up.Add("authToken", SwsServer.AuthToken)
        up.Add("repoName", name)
        up.Add("filePath", folderPath)

        Try
            Dim resp = SwsServer.WebClient.UploadValues(SwsServer.SwsUrl, "POST", up)

            Dim replyS = (New Text.UTF8Encoding).GetString(resp)
            If replyS.ToString.Contains("{""success"":""true""}") Then
                Return True
            Else
                Dim serr As SwsErrorStruct = SwsServer.GetSwsError(replyS, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same POST pattern as LegacyCreateNewFolder, adding newName.
    ''' </summary>
    Public Function LegacyRenameRepoFolder(ByVal folderPath As String, ByVal newFolderName As String) As Boolean
        Dim up As New Specialized.NameValueCollection
        up.Add("func", "RENAMEFOLDER")
        up.Add("authToken", SwsServer.AuthToken)
        up.Add("repoName", name)
        up.Add("filePath", folderPath)
        up.Add("newName", newFolderName)


        Try
            Dim resp = SwsServer.WebClient.UploadValues(SwsServer.SwsUrl, "POST", up)

            Dim replyS = (New Text.UTF8Encoding).GetString(resp)
            If replyS.ToString.Contains("{""success"":""true""}") Then
                Return True
            Else
                Dim serr As SwsErrorStruct = SwsServer.GetSwsError(replyS, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same POST pattern, with overwrite off and createPath on as in copyRepoFolder.
    ''' </summary>
    Public Function LegacyCopyRepoFolder(ByVal sourceRepoName As String, ByVal sourceFolderPath As String, targetRepoName As String, targetFolderPath As String) As Boolean
        Dim up As New Specialized.NameValueCollection
        up.Add("func", "COPYREPOFOLDER")
        up.Add("authToken", SwsServer.AuthToken)
        up.Add("sourceRepoName", sourceRepoName)
        up.Add("sourceFolderPath", sourceFolderPath)
        up.Add("targetRepoName", targetRepoName)
        up.Add("targetFolderPath", targetFolderPath)
        up.Add("overwrite", [Boolean].FalseString)
        up.Add("createPath", [Boolean].TrueString)


        Try
            Dim resp = SwsServer.WebClient.UploadValues(SwsServer.SwsUrl, "POST", up)

            Dim replyS = (New Text.UTF8Encoding).GetString(resp)
            If replyS.ToString.Contains("{""success"":""true""}") Then
                Return True
            Else
                Dim serr As SwsErrorStruct = SwsServer.GetSwsError(replyS, True)
                Return False
            End If
        Catch ex As Exception
            Dim edata = ParseWebException(ex, "GetGalrinorInfo")
            DebugPrint(edata.joblog, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Files that are not .galrinor, and definitions without a library, are always reported as
    ''' changeable.
    ''' </summary>
    Public Function GetGalrinorChangeAllowed(path As String, filename As String) As Boolean
        If Not filename.ToLower.Contains(".galrinor") Then Return True
        Try
            Dim fileInfo As GalrinorFileStruct = GetGalrinorInfo(path, filename)
            If fileInfo.lib = "" Then Return True
            ' First character is a letter, digit, $, #, @ or _, then up to nine more of these or a
            ' dot, for a length of 1 to 10. For example, "QGPL" passes and "MY LIB" fails. A
            ' library or object name that fails is reported as changeable without running any
            ' command.
            Dim objectNamePattern As String = "^[A-Za-z0-9$#@_][A-Za-z0-9$#@_.]{0,9}$"
            If Not Regex.IsMatch(fileInfo.lib, objectNamePattern) OrElse Not Regex.IsMatch(If(fileInfo.obj, ""), objectNamePattern) Then Return True
            ' Runs CHKOBJ for change authority on the user space. Only a return code of 6013 makes
            ' the result False, and any other code allows the change.
            Dim retCode As Integer = mvarSequelConnection.RunAS400Command("CHKOBJ" & " " & fileInfo.lib & "/" & fileInfo.obj & " " & "*USRSPC" & " " & "AUT(*CHANGE)", False)
            Return retCode <> 6013
        Catch
            Return True 'We don't know what to do in this situation yet
        End Try

    End Function


End Class
