' Drives a dialog that picks a system, library and view object, and optionally a repository, then
' publishes the choice to MainFrm globals for the conversion. On load, saved values in DBQInfo
' prefill the fields and decide whether the repository dropdown stays visible; a match on the
' saved repository name clears showForm so that the Shown handler hides the form and processes the
' selection without user input. Both OK and that automatic path run ProcessCurrentDBQ, which
' validates, asks the SWS server for the JDE flag, loads the object's columns and closes the form.
' resetView hides the repository controls and moves the rest into a compact layout.
Imports Newtonsoft.Json
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Web
Imports SEQUEL.Data

Public Class selectView

    ''' <summary>
    ''' Created lazily by the system dropdown, the Browse button or ProcessCurrentDBQ, and used for
    ''' host commands in DoesObjectExists.
    ''' </summary>
    Public WithEvents activeConnection As SEQUELconnection
    Private seqObject As New SEQUELobject
    Private seqObjColumn As SEQUELcolumn
    ''' <summary>
    ''' Starts at -1 so the first real selection in the system dropdown always differs from it and
    ''' loads that system's libraries.
    ''' </summary>
    Friend selectedSystem As Integer = -1
    Friend selectedLibrary As String
    Private setIndex As Integer
    ''' <summary>
    ''' Cleared only when Load matches the saved repository name; Shown then skips user interaction,
    ''' and setJDEFlag treats the form as repository-backed.
    ''' </summary>
    Private showForm As Boolean = True

    Private Sub selectView_Load(sender As Object, e As EventArgs) Handles Me.Load
        DebugPrint("selectView_Load")

        ' The list is filled only when empty, so reloading the same form instance does not add the
        ' systems twice.
        If cboSystem.Items.Count = 0 Then
            cboSystem.Items.AddRange(allConnections.ConfiguredSystems)
        End If

        If DBQInfo.dbqHostName IsNot Nothing And DBQInfo.dbqHostName <> "" Then
            ' Set system dropdown to value of previously saved value
            DebugPrint("Breadcrumbs present - set saved values")
            DebugPrint("DBQInfo.dbqHostName: " & DBQInfo.dbqHostName)
            DebugPrint("DBQInfo.dbqLib: " & DBQInfo.dbqLib)
            DebugPrint("DBQInfo.dbqObjName: " & DBQInfo.dbqObjName)
            cboSystem.Text = DBQInfo.dbqHostName
            cboLibraries.Text = DBQInfo.dbqLib
            txtObject.Text = DBQInfo.dbqObjName

            If DBQInfo.dbqRepoPath <> "" Then
                DebugPrint("Repository info present - set saved values")
                DebugPrint("DBQInfo.dbqRepoPath: " & DBQInfo.dbqRepoPath)
                Try
                    If allConnections.SwsServer Is Nothing Then
                        DebugPrint("allConnections.SwsServer Is Nothing!!")
                    End If

                    ' An empty token means no session yet; a failed login hides the repository
                    ' controls and stops the rest of the load.
                    If allConnections.SwsServer.AuthToken = "" Then
                        DebugPrint("Logging into SWS server...")
                        DebugPrint("Before ShowLogin - allConnections.SwsServer.SwsUrl: " & allConnections.SwsServer.SwsUrl)
                        If allConnections.SwsServer.ShowLogin() Then
                            DebugPrint("Logged into SWS server: " & allConnections.SwsServer.SwsUrl)
                        Else
                            DebugPrint("Failed to login to SWS server: " & allConnections.SwsServer.SwsUrl)
                            resetView()
                            Exit Sub
                        End If
                    End If

                    Dim j As Integer = 0
                    Dim FoundRepositoryFlag As Boolean = False

                    ' Only need to set repository dropdown if the repo name was set as the 
                    ' reference to the corresponding migrated view
                    If DBQInfo.dbqRepoName <> "" Then
                        ' Repository name found: we can set the combo box index right off the bat
                        DebugPrint(String.Format("Set repository combobox for {0}.", DBQInfo.dbqRepoName))
                        ' Every repository is added in server order, so a combo box index equals
                        ' the index into Repositories; setJDEFlag relies on this.
                        For Each repo As cSwsRepository In allConnections.SwsServer.Repositories
                            DebugPrint("Adding repository to combobox: " & repo.name & " - " & repo.path)
                            cboRepositories.Items.Add(repo.name)

                            If repo.name = DBQInfo.dbqRepoName Then
                                DebugPrint("Found matching repository: " & repo.name)
                                FoundRepositoryFlag = True
                                ' The stored name becomes "name|index", for example "Prod|2" for
                                ' the third repository, which also keeps the later fallback at the
                                ' end of ProcessCurrentDBQ from overwriting it.
                                DBQInfo.dbqRepoName = repo.name & "|" & j.ToString
                                setIndex = j
                                DebugPrint("Set combobox to index: " & setIndex)
                                cboRepositories.SelectedIndex = setIndex
                                showForm = False ' if we found both the system and the repository, don't show the form
                            End If
                            j += 1
                        Next
                    End If

                    DebugPrint("DBQInfo.dbqHostName: " & DBQInfo.dbqHostName)
                    If Not FoundRepositoryFlag Then
                        ' Repository name not found: try to match on host name to set combo box index
                        DebugPrint("FoundRepositoryFlag = False")
                        ' The list is rebuilt from scratch because a name search that failed may
                        ' already have filled it.
                        cboRepositories.Items.Clear()
                        j = 0
                        Dim repoCount As Integer = 0
                        For Each repo As cSwsRepository In allConnections.SwsServer.Repositories
                            ' we found either a single repo for the system or we found a few repos: user must select
                            If repo.host.ToUpper = DBQInfo.dbqHostName.ToUpper Then
                                repoCount += 1
                                DBQInfo.dbqRepoName = repo.name & "|" & j.ToString
                                setIndex = j
                            End If
                            DebugPrint("Adding repository to combobox: " & repo.name & " - " & repo.path)
                            cboRepositories.Items.Add(repo.name)
                            j += 1
                        Next
                        ' Zero or several host matches leave the choice to the user with an empty
                        ' selection; exactly one match selects it and then hides the repository
                        ' controls.
                        If repoCount <> 1 Then
                            DebugPrint("Multiple repositories found for host: " & DBQInfo.dbqHostName & ". Set combobox to blank.")
                            DBQInfo.dbqRepoName = String.Empty
                            cboRepositories.SelectedIndex = -1
                        Else
                            DebugPrint("Single repository found for host: " & DBQInfo.dbqHostName & ". Set combobox to index: " & setIndex)
                            cboRepositories.SelectedIndex = setIndex
                            resetView()
                        End If
                    End If
                Catch ex As Exception
                    DebugPrint("Error while setting repository info: " & ex.Message)
                    resetView()
                End Try
            Else
                DebugPrint("Don't display repository dropdown box")
                resetView()
            End If
        Else
            ' Set dropdown box and hide repository info to default values
            DebugPrint("No breadcrumbs present - set default values")
            cboSystem.Text = allConnections.DefaultSystem.ToString
            resetView()
        End If

        ' Restores the cursor, which the system dropdown handler may have switched to the wait
        ' cursor while libraries loaded.
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ProcessCurrentDBQ()
    End Sub

    ''' <summary>
    ''' Shared by the OK button and the automatic path from Shown; on success it fills the MainFrm
    ''' globals and closes the form, on a validation or server error it leaves the form open with
    ''' gErrorFlag set.
    ''' </summary>
    Private Sub ProcessCurrentDBQ()
        Dim bErr As Boolean = False

        If Cursor.Current = Cursors.Default Then
            Cursor.Current = Cursors.WaitCursor
        End If

        ' Check for errors
        bErr = ValidateSelections()

        If Not bErr Then
            ' errorFlag is ByRef, so a failed or rejected SWS request sets bErr to True here and
            ' prevents the form from closing below.
            setJDEFlag(bErr)
        End If

        ' Now make sure everything expected is there
        If Me.activeConnection Is Nothing Then
            Me.activeConnection = allConnections.Add(cboSystem.Text) ' Use default command server
        End If

        ' The object is loaded even when validation failed, so the column list is rebuilt on each
        ' attempt.
        seqObject = Me.activeConnection.SEQUELobjects.Add(cboLibraries.Text.ToString, txtObject.Text.ToString)
        MainFrm.g_ViewDesc = seqObject.ViewText
        MainFrm.g_viewType = seqObject.ObjectTypeA
        If Me.seqObject.SEQUELvariables.count > 0 Then
            ' A view with prompt variables has "P" appended to its type code, so the caller can
            ' tell the two apart.
            MainFrm.g_viewType = MainFrm.g_viewType & "P"
        End If

        ' Populate column array
        Dim iColCount As Integer = seqObject.ReportColumns.count
        ' With zero report columns the bound is -1, which gives an empty array instead of an
        ' error.
        ReDim MainFrm.g_ViewColumns(iColCount - 1)
        For iCol = 0 To iColCount - 1
            seqObjColumn = seqObject.ReportColumns(iCol)
            ' Headings are joined with spaces, so "Cust", "Name" and an empty third heading give
            ' "Cust Name". With no first heading, text "Customer" and display name "CUSNO" give
            ' "Customer (CUSNO )", and with no text only the display name is used.
            If seqObjColumn.ColumnHeading1 <> String.Empty Then
                MainFrm.g_ViewColumns(iCol) = seqObjColumn.ColumnHeading1
                If seqObjColumn.ColumnHeading2 <> String.Empty Then
                    MainFrm.g_ViewColumns(iCol) = MainFrm.g_ViewColumns(iCol) & " " & seqObjColumn.ColumnHeading2
                End If
                If seqObjColumn.ColumnHeading3 <> String.Empty Then
                    MainFrm.g_ViewColumns(iCol) = MainFrm.g_ViewColumns(iCol) & " " & seqObjColumn.ColumnHeading3
                End If
            Else
                If seqObjColumn.ColumnText <> String.Empty Then
                    MainFrm.g_ViewColumns(iCol) = seqObjColumn.ColumnText & " (" & seqObjColumn.ColumnDisplayName & " )"
                Else
                    MainFrm.g_ViewColumns(iCol) = seqObjColumn.ColumnDisplayName
                End If
            End If
        Next

        If bErr Then
            MainFrm.gErrorFlag = True
        Else
            MainFrm.gErrorFlag = False
            MainFrm.g_system = cboSystem.Text
            MainFrm.g_lib = cboLibraries.Text
            MainFrm.g_objName = txtObject.Text
            ' When Load stored no repository, the current combo box choice is saved in the same
            ' "name|index" form; with nothing selected this gives "|-1".
            If DBQInfo.dbqRepoName = "" Then
                DBQInfo.dbqRepoName = cboRepositories.Text.ToString & "|" & cboRepositories.SelectedIndex.ToString
            End If
            Me.Close()
        End If
    End Sub

    Private Sub cboSystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSystem.SelectedIndexChanged
        ' Only a real change of system reconnects and reloads libraries, because the loading step
        ' is a round trip to the host.
        If cboSystem.SelectedIndex <> selectedSystem Then
            Cursor.Current = Cursors.WaitCursor
            cboLibraries.Items.Clear()
            selectedSystem = cboSystem.SelectedIndex
            Me.activeConnection = allConnections.Add(cboSystem.Text)
            ' "*ALL" is passed as the library selection, so every library the host returns fills
            ' the dropdown.
            Dim LibsNow As List(Of String) = Me.activeConnection.GetLibrariesNow("*ALL")
            cboLibraries.Items.AddRange(LibsNow.ToArray)
        End If
    End Sub

    Private Sub cboLibraries_LostFocus(sender As Object, e As EventArgs) Handles cboLibraries.LostFocus
        cboLibraries.Text = UCase(cboLibraries.Text)
    End Sub

    Private Sub btnBrowseObject_Click(sender As Object, e As EventArgs) Handles btnBrowseObject.Click

        Dim newDlg As SEQUELdialog

        ' A connection is opened only when none exists and a system name has been typed or chosen;
        ' otherwise the message below is shown.
        If Me.activeConnection Is Nothing And cboSystem.Text <> "" Then
            Me.activeConnection = allConnections.Add(cboSystem.Text)
        End If

        If Not (Me.activeConnection Is Nothing) Then
            newDlg = Me.activeConnection.SEQUELdialog()
            newDlg.CancelError = True
            newDlg.flags = 68
            newDlg.objectMustExist = False
            ' The dialog takes the owner window as a 32-bit handle value.
            newDlg.CallingFormHwnd = Me.Handle.ToInt32()
            newDlg.DialogTitle = "Select SEQUEL Object"
            ' Limits the browse to user spaces with the given subtype in the *SEQUEL database,
            ' starting in the library currently typed.
            newDlg.objType = "*USRSPC"
            newDlg.objSubtype = "SQL*V*"
            newDlg.objLibrary = Me.cboLibraries.Text
            newDlg.objDatabase = "*SEQUEL"
            newDlg.NameLabel = "Object name:"
            newDlg.ShowOpen()
            ' Library and name are copied back from the dialog after ShowOpen returns, whatever
            ' the user did in it.
            Me.cboLibraries.Text = newDlg.objLibrary
            Me.txtObject.Text = newDlg.objName
            newDlg = Nothing
        Else
            MsgBox("You must select a system before selecting a library and object.")
        End If

    End Sub

    Private Function ValidateSelections() As Boolean

        ' Checks run in a fixed order and stop at the first failure with one message, so the user
        ' sees one problem at a time.
        If MainFrm.txtFileName.Text = vbNullString Then
            MsgBox("You must select spreadsheet for conversion!")
            Return True
        ElseIf cboSystem.SelectedIndex < 0 Then
            MsgBox("You must select a system!")
            Return True
        ElseIf cboLibraries.Text = vbNullString Then
            MsgBox("You must enter or select a library!")
            Return True
        ElseIf txtObject.Text = vbNullString Then
            MsgBox("You must enter an object name!")
            Return True
        ElseIf cboRepositories.Visible And cboRepositories.Text = "" Then
            MsgBox("You must select Repository!")
            Return True
        End If

        ' Check if library exists
        If Not DoesObjectExists(cboLibraries.Text) Then
            MsgBox("Library - " & cboLibraries.Text & " - is not found!  Please enter a valid library.")
            Return True
        ElseIf Not DoesObjectExists(cboLibraries.Text, txtObject.Text) Then
            MsgBox("Object - " & txtObject.Text & " - is not found in library - " & cboLibraries.Text & "!  Please enter valid object.")
            Return True
        End If
        Return False
    End Function

    ' Overload if we need to check for ILE program
    Private Function DoesObjectExists(ByVal library As String, Optional ByVal obj As String = Nothing) As Boolean

        ' Only plain object names may be passed into the host command
        If Not IsValidObjectName(library) Then
            ' Names that fail the pattern never reach the host command and are reported as not
            ' found.
            Return False
        End If
        If obj IsNot Nothing AndAlso Not IsValidObjectName(obj) Then
            Return False
        End If

        Dim cmd As String
        If obj Is Nothing Then
            cmd = "CHKOBJ OBJ(" & UCase(library) & ") OBJTYPE(*LIB) AUT(*NONE)"
        Else
            ' For library "mylib" and object "view1" this builds "CHKOBJ OBJ(MYLIB/VIEW1)
            ' OBJTYPE(*USRSPC) AUT(*NONE)".
            cmd = "CHKOBJ OBJ(" & UCase(library & "/" & obj) & ") OBJTYPE(*USRSPC) AUT(*NONE)"
        End If

        ' A return code of zero is taken as proof that the object exists; any other code counts as
        ' not found.
        If activeConnection.RunAS400Command(cmd) = 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function IsValidObjectName(ByVal name As String) As Boolean
        ' Accepts one or more letters, digits, $, #, @, underscore or period; an empty string or a
        ' string with spaces, slashes or parentheses fails.
        Return name IsNot Nothing AndAlso Regex.IsMatch(name, "^[A-Za-z0-9$#@_.]+$")
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The error flag tells the caller that no selection was made.
        MainFrm.gErrorFlag = True
        Me.Close()
    End Sub

    Private Sub txtObject_MouseLeave(sender As Object, e As EventArgs) Handles txtObject.MouseLeave, txtObject.LostFocus
        ' Also handles LostFocus, so the object name is in upper case before validation reads it.
        txtObject.Text = UCase(txtObject.Text)
    End Sub

    Private Sub resetView()
        ' Turn off repository display
        DebugPrint("resetView() called - hide repository info")
        cboRepositories.Visible = False
        Label6.Visible = False
        ' These fixed sizes and positions move the library, object and button controls up into the
        ' space left by the hidden repository controls.
        Me.Size = New System.Drawing.Size(342, 357)

        btnOK.Location = New System.Drawing.Point(96, 287)
        btnCancel.Location = New System.Drawing.Point(187, 287)
        btnBrowseObject.Location = New System.Drawing.Point(12, 227)
        cboLibraries.Location = New System.Drawing.Point(12, 149)
        txtObject.Location = New System.Drawing.Point(12, 199)
        Label2.Location = New System.Drawing.Point(12, 134)
        Label3.Location = New System.Drawing.Point(12, 184)
    End Sub

    Private Sub setJDEFlag(Optional ByRef errorFlag As Boolean = False)
        ' Now add check if we need to set the JDE flag
        Dim reqUri As String = allConnections.SwsServer.SwsUrl
        Dim galrinorContent As New GalrinorFileStruct
        Dim requestJson As String
        Dim dload As New ExtendedWebClient

        ' The JDE lookup runs only when a repository is in play: its dropdown is visible or Load
        ' matched it by name. The flag is reset first so that an earlier value never carries over.
        If cboRepositories.Visible OrElse Not showForm Then
            DBQInfo.dbqIsJDE = False
            ' Without an auth token no request is made and the flag stays False.
            If allConnections.SwsServer.AuthToken.Length > 0 Then
                reqUri = reqUri + "?func=GETOBJDEFVPT"
                reqUri = reqUri & "&authToken=" & allConnections.SwsServer.AuthToken
                reqUri = reqUri & "&repoName=" & HttpUtility.UrlEncode(cboRepositories.Text)
                ' The galrinor path is the saved repository path with its first occurrence of the
                ' repository root removed, plus the file name. For example, "/r/main/sub" with
                ' root "/r/main" and file "q.galrinor" gives "/sub/q.galrinor". The combo box index is used
                ' as an index into Repositories, so both lists must stay in the same order.
                reqUri = reqUri & "&galrinor=" & HttpUtility.UrlEncode(Replace(DBQInfo.dbqRepoPath, allConnections.SwsServer.Repositories(cboRepositories.SelectedIndex).path, "", 1, 1) & "/" & DBQInfo.dbqRepoFile)
                Try
                    requestJson = dload.DownloadString(reqUri)
                    ' A failure reply is detected on the raw text before deserializing. Only a
                    ' reply without this marker is parsed into GalrinorFileStruct.
                    If requestJson.Contains("""success"":false") Then
                        galrinorContent.success = False
                        galrinorContent.text = requestJson
                        errorFlag = True
                    Else
                        galrinorContent = JsonConvert.DeserializeObject(Of GalrinorFileStruct)(requestJson)
                        ' Only a successful reply whose data source info reports JDE sets the
                        ' flag; otherwise it stays False.
                        If galrinorContent.datasourceinfo.isJde Then
                            DBQInfo.dbqIsJDE = "True"
                        End If
                    End If
                Catch ex As WebException
                    ' HTTP failures are turned into the repository's error structure; its job log
                    ' is kept and errorFlag stops the dialog from closing.
                    Dim swsErr As SwsErrorStruct = allConnections.SwsServer.Repositories(cboRepositories.SelectedIndex).ParseWebException(ex, "GetGalrinorInfo")
                    galrinorContent.success = False
                    galrinorContent.text = swsErr.joblog
                    errorFlag = True
                End Try
            End If
        End If
    End Sub

    Private Sub selectView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires after Load, so showForm already reflects whether the saved repository was
        ' found; in that case the form is hidden and processed at once.
        If Not showForm Then
            Me.Visible = False
            ProcessCurrentDBQ()
        End If
    End Sub

End Class
