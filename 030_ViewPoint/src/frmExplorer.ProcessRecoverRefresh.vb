' Handles the explorer form's actions on a selected object: running a named action against it,
' recreating a view from a report or table, refreshing the object lists, and starting an in-place
' rename. ProcessExplorerObjectItem is the main path. In repository mode, SetSelectedRepoObject
' first reads the selected repository file and fills the shared selection state: _SelObjName, the
' _SelObjRepo fields, cboLibrary, txtView and ActiveConnection. CreateSEQUELobject then builds the
' object from that state, and the object is checked, connected to its database and dispatched by
' the action string to one of the output routines. RecoverView uses a save dialog to pick a target
' name, then builds host commands that rebuild the view, and RefreshList picks the host or
' repository listing by connection mode.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.ReportSource
Imports SEQUEL.Dashboard
Imports SEQUEL.Data
Imports SEQUEL.Syncfusion.Windows.Forms.Tools
Imports SEQUEL.WizardFramework

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the named action string against the object selected in the explorer. After the cursor
    ''' is set to wait, failures go to BadSelection2 so the cursor is reset. The Recent-tab
    ''' not-found branch instead exits directly after its own CursorReset. inBatch, skipBatchDialog
    ''' and displayInAlt are only passed through to DisplaySEQUELobject.
    ''' </summary>
    Public Sub ProcessExplorerObjectItem(ByRef strAction As String, Optional ByRef inBatch As Boolean = False, Optional ByRef skipBatchDialog As Boolean = False, Optional ByVal displayInAlt As Boolean = False)
        Dim newSEQUELobject As SEQUELobject
        Dim TempObj As SEQUELobject
        Dim DlgResult As MsgBoxResult


        DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0}", strAction))

        ' Printing is refused up front when PrinterIsInstalled reports no printer, before any
        ' selection or connection work is done.
        If (strAction = "PCprintSEQUELobject") Then
            Dim hasPrinter = PrinterIsInstalled(True)
            If Not hasPrinter Then Return
        End If

        ' In repository mode the selection fields must first be loaded from the repository file; a
        ' False result ends the call before the cursor is changed.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            If Not SetSelectedRepoObject() Then Return
        End If

        CursorWait()

        If ValidateObjectSelection() = False Then GoTo BadSelection2

        Call CheckActiveConnection()
        If ActiveConnection Is Nothing Then GoTo BadSelection2

        ' On the Recent tab the entry may name an object that is gone from the host, so it is
        ' checked as a *USRSPC in the library shown in cboLibrary. Yes removes the entry from the
        ' recent list, No and Cancel keep it, and both paths end the call.
        If tabExplorer.SelectedIndex = 1 Then  ' Recent
            If Not ObjectExists(ActiveConnection, _SelObjName, cboLibrary.Text, "*USRSPC", "", False) Then
                CursorReset(True)
                DlgResult = safeMsgBox(String.Format("SEQUEL object {0}/{1} not found on system {2}.{3}Would you like to remove it from the recent list?", cboLibrary.Text, _SelObjName, existingSystems(selExistingSystem), vbNewLine),
                    MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Object Not Found", Nothing, Nothing, Enum_msgType.WarningMsg)

                If DlgResult = MsgBoxResult.No Or DlgResult = MsgBoxResult.Cancel Then
                    Exit Sub
                Else
                    Call RemoveRecent(_SelObjName, cboLibrary.Text, existingSystems(selExistingSystem))
                    Exit Sub
                End If
            End If
        End If

        ' Builds the object from the selected system, library and name plus the repository fields;
        ' a Nothing result skips all work below and only resets the cursor.
        newSEQUELobject = CreateSEQUELobject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)

        If newSEQUELobject Is Nothing = False Then
            ' An application object is not processed itself. It is replaced by the object for its
            ' view (ViewLibrary/viewName), which inherits the application's option-file and app
            ' fields. The application is still saved to the recent list and removed from the
            ' connection's SEQUELobjects collection. Attribute display keeps the application
            ' object unchanged.
            If newSEQUELobject.ObjectReturnType = SEQUELobject.ObjectTypeEnum.Application And strAction <> "DisplayObjectAttributes" Then
                DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (application)", strAction))
                TempObj = newSEQUELobject
                newSEQUELobject = CreateSEQUELobject(TempObj.ObjectSystem, TempObj.ViewLibrary, TempObj.viewName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
                If newSEQUELobject Is Nothing Then
                    DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (application view is Nothing)", strAction))
                    ' The application object is dropped from the collection even when its view
                    ' cannot be built.
                    ActiveConnection.SEQUELobjects.Remove(TempObj.ObjectID)
                    GoTo BadSelection2
                End If
                newSEQUELobject.OptFileLibrary = TempObj.OptFileLibrary
                newSEQUELobject.OptFileName = TempObj.OptFileName
                newSEQUELobject.OptFileMember = TempObj.OptFileMember
                newSEQUELobject.appName = TempObj.appName
                newSEQUELobject.AppLibrary = TempObj.AppLibrary
                SaveRecent(TempObj, 0, True)

                ActiveConnection.SEQUELobjects.Remove(TempObj.ObjectID)
            End If
        Else
            DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (newSEQUELobject is Nothing)", strAction))
        End If

        If newSEQUELobject Is Nothing = False Then
            newSEQUELobject.SQLclauseArray(Nothing)

            '****************************
            '*** DISPLAY CLIENT REPORT ***
            '****************************
            If newSEQUELobject.ObjectReturnType = SEQUELobject.ObjectTypeEnum.ClientReport Then
                DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (client report", strAction))
                ' AllowClientReport returns a reason text: any non-empty text blocks the client
                ' report and is shown to the user, while an empty string lets it through.
                Dim clientReportReason As String = newSEQUELobject.SEQUELconnection.AllowClientReport
                If clientReportReason.Length > 0 Then
                    safeMsgBox("You may not choose a Client Report because " & clientReportReason,
                        MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Client Report Option", Nothing, Nothing, Enum_msgType.WarningMsg)
                    newSEQUELobject = Nothing
                    GoTo BadSelection2
                End If
            End If

            '*****************************
            '*** DISPLAY CLIENT TABLE ***
            '***************************
            If newSEQUELobject.ObjectReturnType = SEQUELobject.ObjectTypeEnum.ClientTable Then
                DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (client table)", strAction))
                ' As text, the version is compared character by character against the threshold,
                ' so 08.04.000999 sorts below 08.05.000313 and is refused, while 08.05.000400
                ' passes.
                If ActiveConnection.SEQUELVersion < "08.05.000313" Then
                    safeMsgBox(String.Format("You must have SEQUEL version 08.05.000313 or greater to choose a client table on {0}!", ActiveConnection.SystemName),
                        MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.WarningMsg)
                    newSEQUELobject = Nothing
                    GoTo BadSelection2
                End If
            End If

            ' Attribute display needs no runtime variables and no database connection, so it skips
            ' both steps below.
            If strAction = "DisplayObjectAttributes" Then
                Call showAttributes(newSEQUELobject)

            Else
                DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (before CheckRunTimeVariables)", strAction))
                ' A False result from CheckRunTimeVariables ends the action at BadSelection2,
                ' before the status text is changed.
                If Not CheckRunTimeVariables(newSEQUELobject, strAction, False, Nothing, 0, False) Then GoTo BadSelection2

                CursorWait()
                Call UpdateStatus("Processing SEQUEL Object")

                DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (before DBConnect)", strAction))
                ' If dbconnect fails, no action runs, but the code below still removes the object
                ' from the collection where applicable and sets the status back to Ready.
                If ActiveConnection.dbconnect(newSEQUELobject.DataBase, Nothing, False) Then
                    DebugPrint(String.Format("frmExplorer_ProcessExplorerObjectItem: {0} (after DBConnect)", strAction))
                    gbFromDesign = False

                    ' Action strings not listed here produce no output; such strings are also
                    ' removed from the collection by the check below, since only four actions are
                    ' kept.
                    Select Case strAction
                        Case Is = "DisplaySEQUELobject" : Call DisplaySEQUELobject(newSEQUELobject, False, False, inBatch, skipBatchDialog, False, False, 0, 0, False, False, Nothing, displayInAlt, Nothing, Nothing)
                        Case Is = "PCsaveSEQUELobject" : Call PCsaveSEQUELobject(newSEQUELobject, False, Me)
                        Case Is = "ASoutFileSEQUELobject" : Call ASoutFileSEQUELobject(newSEQUELobject, False, Me)
                        Case Is = "ASoutDocSEQUELobject" : Call ASoutDocSEQUELobject(newSEQUELobject, False, Me)
                        Case Is = "ASoutTableSEQUELobject" : Call ASoutTableSEQUELobject(newSEQUELobject, False, Me)
                        Case Is = "ASemailSEQUELobject" : Call ASemailSEQUELobject(newSEQUELobject, False, Me)
                        Case Is = "PCprintSEQUELobject" : Call PCprintSEQUELobject(newSEQUELobject, False, 0)
                        Case Is = "ASprintSEQUELobject" : Call ASprintSEQUELobject(newSEQUELobject, False, Me)
                    End Select
                End If
            End If

            ' Do not add to collection for 'dsp attrs', 'save', 'print', or 'app save and exit'
            If strAction <> "DisplaySEQUELobject" And strAction <> "PCsaveSEQUELobject" And strAction <> "DisplayObjectAttributes" And strAction <> "PCprintSEQUELobject" Then
                ActiveConnection.SEQUELobjects.Remove(newSEQUELobject.ObjectID)
            End If

            Call UpdateStatus("Ready...")
        End If

' Shared exit for failures and for the normal path; the cursor is reset here with False, where the
' Recent-tab prompt used True.
BadSelection2:
        CursorReset(False)

    End Sub

    ''' <summary>
    ''' Loads the selection fields from the selected repository file for the current tab and
    ''' connects to that file's system. Returns True only when the file has a listed extension,
    ''' GetGalrinorInfo returns a library, connecting and filling fields raise no error, and the
    ''' list has a focused item. Every other path ends with the Boolean default False.
    ''' ActiveConnection and the form fields may already be changed when False comes back from the
    ''' focus check.
    ''' </summary>
    Private Function SetSelectedRepoObject() As Boolean
        Dim selectedItemPath As String

        ' Host mode has no repository selection, so nothing is loaded.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
            Return False
        End If

        If tabExplorer.SelectedIndex = 0 Then  'Repo
            If lvwObjectsRepo.SelectedItems.Count > 0 Then

                selectedItemPath = lvwObjectsRepo.SelectedItems(0).Text
                ' Only all-lowercase or all-uppercase extensions match on this tab, so a
                ' mixed-case name such as "Sales.Galrinor" returns False. The Recent tab below ignores
                ' case.
                If selectedItemPath.EndsWith(".galrinor") Or
                   selectedItemPath.EndsWith(".GALRINOR") Or
                   selectedItemPath.EndsWith(".vptview") Or
                   selectedItemPath.EndsWith(".VPTVIEW") Or
                   selectedItemPath.EndsWith(".vptscript") Or
                   selectedItemPath.EndsWith(".VPTSCRIPT") Or
                   selectedItemPath.EndsWith(".vptscriptv") Or
                   selectedItemPath.EndsWith(".VPTSCRIPTV") Or
                   selectedItemPath.EndsWith(".vptdash") Or
                   selectedItemPath.EndsWith(".VPTDASH") Or
                   selectedItemPath.EndsWith(".vptchart") Or
                   selectedItemPath.EndsWith(".VPTCHART") Or
                   selectedItemPath.EndsWith(".vptreport") Or
                   selectedItemPath.EndsWith(".VPTREPORT") Or
                   selectedItemPath.EndsWith(".vptreporth") Or
                   selectedItemPath.EndsWith(".VPTREPORTH") Or
                   selectedItemPath.EndsWith(".vpttableh") Or
                   selectedItemPath.EndsWith(".VPTTABLEH") Or
                   selectedItemPath.EndsWith(".vpttablec") Or
                   selectedItemPath.EndsWith(".VPTTABLEC") Or
                   selectedItemPath.EndsWith(".vptapp") Or
                   selectedItemPath.EndsWith(".VPTAPP") Then

                    ' On the repository tab the folder comes from lvwObjectsRepo.Tag; when the
                    ' returned info has no library the function falls through to False.
                    Dim paramFileInfo = CurrentRepository.GetGalrinorInfo(lvwObjectsRepo.Tag, selectedItemPath)
                    If paramFileInfo.lib IsNot Nothing Then
                        ' Any error while connecting or filling fields returns False, and fields
                        ' set before the error keep their new values.
                        Try
                            ActiveConnection = ConnectTo400(paramFileInfo.system)
                            cboLibrary.Text = paramFileInfo.lib
                            txtView.Text = paramFileInfo.obj

                            _SelObjName = paramFileInfo.obj
                            _SelObjRepoFileName = paramFileInfo.RepositoryFileName
                            _SelObjRepoFilePath = paramFileInfo.RepositoryFilePath
                            _SelObjRepoName = paramFileInfo.RepositoryName

                        Catch ex As Exception
                            Return False
                        End Try

                        Try
                            If lvwObjectsRepo.FocusedItem Is Nothing = False Then
                                Return True
                            End If
                        Catch ex As Exception
                            DebugPrint(String.Format("frmExplorer: error in SetSelectedRepoObject: {0}", ex.Message))
                        End Try
                    End If
                Else
                    Return False
                End If
            End If
        ElseIf tabExplorer.SelectedIndex = 1 Then  ' Recent
            If lvwRecentRepo.SelectedItems.Count > 0 Then
                selectedItemPath = lvwRecentRepo.SelectedItems(0).Text
                If selectedItemPath.EndsWith(".galrinor", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptview", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptscript", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptscriptv", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptdash", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptchart", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptreport", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptreporth", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vpttableh", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vpttablec", StringComparison.CurrentCultureIgnoreCase) Or
                   selectedItemPath.EndsWith(".vptapp", StringComparison.CurrentCultureIgnoreCase) Then

                    ' The recent list can name a repository other than the cached one, so
                    ' CurrentRepository is reloaded when it is Nothing or its name differs from
                    ' the combo text. The lookup uses the combo's SelectedIndex, not its text.
                    If CurrentRepository Is Nothing OrElse CurrentRepository.name <> cboRecentRepository.Text Then
                        CurrentRepository = GetRepoByName(cboRecentRepository.SelectedIndex)
                    End If

                    ' Here the file location is the repository path joined directly to the item's
                    ' Tag, with no separator added between them.
                    Dim paramFileInfo = CurrentRepository.GetGalrinorInfo(CurrentRepository.path & lvwRecentRepo.SelectedItems(0).Tag, selectedItemPath)
                    If paramFileInfo.lib IsNot Nothing Then
                        Try
                            ActiveConnection = ConnectTo400(paramFileInfo.system)
                            cboLibrary.Text = paramFileInfo.lib
                            txtView.Text = paramFileInfo.obj

                            _SelObjName = paramFileInfo.obj
                            _SelObjRepoFileName = paramFileInfo.RepositoryFileName
                            _SelObjRepoFilePath = paramFileInfo.RepositoryFilePath
                            _SelObjRepoName = paramFileInfo.RepositoryName

                        Catch ex As Exception
                            Return False
                        End Try

                        Try
                            If lvwRecentRepo.FocusedItem Is Nothing = False Then
                                Return True
                            End If

                        Catch ex As Exception
                            DebugPrint(String.Format("frmExplorer: error in SetSelectedRepoObject: {0}", ex.Message))
                        End Try
                    End If
                Else
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Recreates a SEQUEL view from the selected table or report definition, under a name and
    ''' library chosen in a save dialog, then sets its description and records it as recent. Errors
    ''' before the dialog are ignored through On Error Resume Next. From the dialog on, any error
    ''' jumps to Jmped, including one raised by ShowSave while CancelError is set.
    ''' </summary>
    Public Sub RecoverView()
        Dim sSource As String
        Dim sName As String
        Dim sLibrary As String
        Dim ObjAuth As String
        Dim ObjText As String
        Dim Removed As Boolean
        Dim RemCmd As String
        Dim cmd As String
        Dim newSEQUELobject As SEQUELobject

        On Error Resume Next

        If Not ValidateObjectSelection() Then Return

        CheckActiveConnection()
        If ActiveConnection Is Nothing Then Return

        newSEQUELobject = CreateSEQUELobject(existingSystems(selExistingSystem), cboLibrary.Text, txtView.Text, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
        If newSEQUELobject Is Nothing Then Return

        ' Each object type goes on only when the connection permits it: client reports need an
        ' empty AllowClientReport reason, host reports need AllowRW and tables need AllowTBL.
        ' Other types go on unchecked.
        Select Case newSEQUELobject.ObjectType
            Case SEQUELobject.ObjectTypeEnum.ClientReport
                If Not ActiveConnection.AllowClientReport = "" Then Return

            Case SEQUELobject.ObjectTypeEnum.HostReport
                If ActiveConnection.AllowRW = False Then Return

            Case SEQUELobject.ObjectTypeEnum.Table
                If ActiveConnection.AllowTBL = False Then Return

        End Select

        ' The dialog browses *USRSPC objects in the *SEQUEL database. It starts in the table or
        ' report library, or in the object's own library for other types.
        With ActiveConnection.SEQUELdialog
            .HelpContextID = HelpProvider1.GetHelpKeyword(Me)
            .flags = 4 + 64 + 1024 + 2048
            .objType = "*USRSPC"
            .objSubtype = "*"
            .objDatabase = "*SEQUEL"
            .CallingFormHwnd = MyHandle()
            .CancelError = True

            'Defined Object
            Select Case newSEQUELobject.ObjectType

                Case SEQUELobject.ObjectTypeEnum.Table
                    .DialogTitle = "Recover SEQUEL View from " & newSEQUELobject.TableLibrary & "/" & newSEQUELobject.TableName & " as"
                    .objLibrary = newSEQUELobject.TableLibrary

                Case SEQUELobject.ObjectTypeEnum.HostReport, SEQUELobject.ObjectTypeEnum.ClientReport
                    .DialogTitle = "Recover SEQUEL View from " & newSEQUELobject.ReportLibrary & "/" & newSEQUELobject.ReportName & " as"
                    .objLibrary = newSEQUELobject.ReportLibrary

                Case Else
                    .DialogTitle = "Recover SEQUEL View as"
                    .objLibrary = newSEQUELobject.ObjectLibrary

            End Select

            .NameLabel = "View name:"

            On Error GoTo Jmped
            .ShowSave(0)

            ' Under Option Strict Off a non-zero length counts as True, so an empty name skips the
            ' whole recovery and only resets the cursor.
            If Len(.objName) Then
                sName = .objName
                sLibrary = .objLibrary
                sSource = sLibrary & "/" & sName
                ObjAuth = .objPublicAuthority
                ObjText = .objDescription.ToString()

                'Remove existing object in QTEMP
                If ObjectExists(ActiveConnection, sName, sLibrary, "*USRSPC", "", False) Then
                    Removed = True
                    RemCmd = "DLTUSRSPC USRSPC(QTEMP/" & sName & ")"
                    ActiveConnection.RunAS400Command(RemCmd, False)
                End If
                CursorWait()

                ' Report and table branches build the same command shape: RTVRPTSQL
                ' REPORT(lib/name) or RTVTBLSQL TABLE(lib/name), then VIEW(target) AUT(authority).
                ' For example, recovering into PRODLIB/SALESV with authority *USE and no existing
                ' object gives VIEW(PRODLIB/SALESV) AUT(*USE). Other object types run no retrieval
                ' but still reach CHGOBJD below.
                Select Case newSEQUELobject.ObjectType
                    Case SEQUELobject.ObjectTypeEnum.HostReport, SEQUELobject.ObjectTypeEnum.ClientReport
                        'Create source view in report library
                        cmd = "RTVRPTSQL REPORT("
                        cmd = cmd & newSEQUELobject.ReportLibrary & "/"
                        cmd = cmd & newSEQUELobject.ReportName & ") VIEW("
                        If Removed Then
                            cmd = cmd & "QTEMP/" & sName & ") AUT("
                        Else
                            cmd = cmd & sSource & ") AUT("
                        End If
                        cmd = cmd & ObjAuth & ")"
                        ' A True result from RunAS400Command is treated as failure here. The job
                        ' log is shown, and the rest is skipped, including the description change
                        ' and the recent entry.
                        If ActiveConnection.RunAS400Command(cmd, False) Then
                            CursorReset(False)
                            ShowJobLogMessage(String.Format("Failed to recover view {0} from report {1}", sSource, newSEQUELobject.ReportName), ActiveConnection.SystemName, Nothing, Me)
                            GoTo Jmped
                        End If

                        'Move to correct library
                        If Removed Then
                            If MoveAS400Object(ActiveConnection, "QTEMP", sName, sLibrary, True) = False Then
                                ShowJobLogMessage(String.Format("Failed to recover view {0} from report {1}", sSource, newSEQUELobject.ReportName), ActiveConnection.SystemName, Nothing, Me)
                                GoTo Jmped
                            End If
                        End If

                    Case SEQUELobject.ObjectTypeEnum.Table
                        'Create source view in table library
                        cmd = "RTVTBLSQL TABLE(" & newSEQUELobject.TableLibrary & "/" & newSEQUELobject.TableName & ") VIEW("
                        If Removed Then
                            cmd = cmd & "QTEMP/" & sName & ") AUT("
                        Else
                            cmd = cmd & sSource & ") AUT("
                        End If
                        cmd = cmd & ObjAuth & ")"
                        If ActiveConnection.RunAS400Command(cmd, False) Then
                            CursorReset(False)
                            ShowJobLogMessage(String.Format("Failed to recover view {0} from table {1}", sSource, newSEQUELobject.TableName), ActiveConnection.SystemName, Nothing, Me)
                            GoTo Jmped
                        End If

                        'Move to correct library
                        If Removed Then
                            If MoveAS400Object(ActiveConnection, "QTEMP", sName, sLibrary, True) = False Then
                                ShowJobLogMessage(String.Format("Failed to recover view {0} from table {1}", sSource, newSEQUELobject.TableName), ActiveConnection.SystemName, Nothing, Me)
                                GoTo Jmped
                            End If
                        End If
                End Select

                ' The qualified name is cut to its first 50 characters before it goes into OBJ().
                ' The description passes through z_FixQuotes because it is embedded in a quoted
                ' TEXT value, and the result of this command is not checked.
                cmd = "CHGOBJD OBJ(" & Strings.Left(sSource, 50) & ") OBJTYPE(*USRSPC) TEXT('"
                cmd = cmd & z_FixQuotes(ObjText) & "') USECOUNT(*NORESET)"
                ActiveConnection.RunAS400Command(cmd, False)

                ' The object is pointed at the recovered view before SaveRecent, so the recent
                ' entry names the new view rather than the source table or report.
                newSEQUELobject.viewName = sName
                newSEQUELobject.ViewLibrary = sLibrary
                SaveRecent(newSEQUELobject, 4, True)

                safeMsgBox("View " & sName & " recovered in library " & sLibrary, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)

            End If
        End With
' Cancel, failures and success all land here, so CursorReset(True) runs on every path that gets
' past the early returns.
Jmped:

        CursorReset(True)

    End Sub

    ''' <summary>
    ''' Host listing in host mode, repository listing otherwise.
    ''' </summary>
    Public Function RefreshList(Optional ByVal _lib As String = "") As Boolean
        ' The _lib filter is passed only to the host listing; the repository listing takes no
        ' argument.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
            RefreshListHost(_lib)
        Else
            RefreshListRepo()
        End If
    End Function

    ''' <summary>
    ''' Reloads the host-mode list for the current tab. A Static flag, shared across calls, makes a
    ''' call that arrives while another is running return True at once without doing any work. On
    ''' the Library tab, a non-empty _lib that differs from LibraryNode.Text (compared without case)
    ''' returns False and loads nothing.
    ''' </summary>
    Public Function RefreshListHost(Optional ByVal _lib As String = "") As Boolean
        Static ProcessingMenu As Boolean

        ' Errors are skipped line by line, so the flag reset at the end still runs after a failing
        ' step.
        On Error Resume Next
        RefreshListHost = True
        If ProcessingMenu = True Then Exit Function

        ProcessingMenu = True
        Select Case tabExplorer.SelectedIndex
            Case 0  'Library
                If _lib.Length > 0 AndAlso StrComp(LibraryNode.Text, _lib, CompareMethod.Text) <> 0 Then
                    ProcessingMenu = False
                    Return False
                End If
                ' False is returned and the system node collapsed when the library load fails,
                ' when no connection exists, or when the node still shows its Connecting entry
                ' while *CUSTOM is the library.
                If GetLibraries() = False Then
                    RefreshListHost = False
                    SystemNode.Collapse()
                End If
                If ActiveConnection Is Nothing Then
                    RefreshListHost = False
                    SystemNode.Collapse()
                ElseIf Strings.Left(SystemNode.FirstNode.Text, 10) = "Connecting" Then
                    If StrComp(cboLibrary.Text, "*CUSTOM", CompareMethod.Text) = 0 Then
                        RefreshListHost = False
                        SystemNode.Collapse()
                    End If
                End If
            Case 1  'Recent
                ' The Recent tab reloads and focuses the list; with no focused item the library
                ' and view fields are cleared, so no earlier selection remains in them.
                LoadRecent()
                lvwRecent.Focus()
                If lvwRecent.FocusedItem Is Nothing Then
                    cboLibrary.Text = ""
                    txtView.Text = ""
                End If
        End Select
        ProcessingMenu = False

    End Function

    ''' <summary>
    ''' Starts an in-place edit of the focused object's name in the library list. Only the Library
    ''' tab sets a list and an item, so on the Recent tab nothing happens.
    ''' </summary>
    Public Sub RenameSelectedObject()

        Dim selObjLibrary As String = ""
        Dim selectedItem As ListViewItem = Nothing
        Dim selLV As ListView = Nothing


        Select Case tabExplorer.SelectedIndex
            Case 0 'Library
                selLV = lvwObjects
                selectedItem = selLV.FocusedItem
                selObjLibrary = LibraryNode.Text
                Call CheckActiveConnection()
            Case 1 'Recent
        End Select

        If Not ActiveConnection Is Nothing Then
            If Not selectedItem Is Nothing Then
                ' Renaming needs DftChgDft on the connection unless the object's library is the
                ' connection's DftViewCrtLib. For example, without DftChgDft, a library equal to
                ' DftViewCrtLib is allowed and any other library is refused.
                If Not ActiveConnection.DftChgDft And selObjLibrary <> ActiveConnection.DftViewCrtLib Then
                    safeMsgBox("You are not authorized to rename SEQUEL objects in this library.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    Exit Sub
                End If
                ' The name before editing is kept in the list view's Tag, and EditingObjectName is
                ' set once the label edit has begun.
                selLV.Tag = selectedItem.Text
                selLV.FocusedItem.BeginEdit()
                EditingObjectName = True
            End If
        End If
    End Sub


End Class
