' Handles the explorer form's name and library entry boxes, the object-type filter, the system and
' library tree, object import and rename, and the logging menu items. Typing in the view box puts
' a "***" sentinel in ViewFilter, and the Leave handler turns that sentinel into a wildcard
' pattern. Library names arrive from the active connection one event at a time and are collected
' into libraryList on the UI thread; an empty name marks the end, and gotLibraries then builds the
' tree nodes. setCurrentSystem keeps SystemNode, the recent-host combo and the library combo in
' step, and the tree and combo handlers route through it. CheckLogging parses the output of an
' external command into menu check marks and into the log paths that OpenErrorLog and OpenTraceLog
' later open.
Option Strict Off
Option Explicit On

Imports SEQUEL.Data
Imports SEQUEL.ShowCase.Import
Imports Microsoft.VisualBasic.MsgBoxStyle
Imports SEQUEL.Common.Utilities
Imports SEQUEL.WizardFramework
Imports SEQUEL.Common.Images

Partial Friend Class frmExplorer
	Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------------

    Private Sub txtView_Leave(sender As Object, e As System.EventArgs) Handles txtView.Leave
        ' Resolves the "***" sentinel left by txtview_KeyPress. Typing ABC gives "ABC*", typing
        ' AB* keeps "AB*", and blank text clears the filter. If nothing was typed and the text has
        ' no star, ViewFilter is left as it was.
        Dim s As String
        s = txtView.Text.Trim()
        If Len(s) = 0 Then
            ViewFilter = ""
        ElseIf InStr(s, "*") > 0 Then
            ViewFilter = s
        Else
            If ViewFilter = "***" Then ViewFilter = s & "*"
        End If
        ' Only reached with "***" when the user literally entered "***", which then means no
        ' filter.
        If ViewFilter = "***" Then ViewFilter = ""
    End Sub

    '----------------------------------------------------------------------------------
    Private Sub txtview_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtView.TextChanged
        Dim Cancel As Short
        ' UPGRADE_WARNING: Form event txtView.TextChanged has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        If Not Me.ActiveControl Is Nothing Then
            ' Only edits made while the box has focus count, so text set by code does not clear
            ' selections or toolbar options.
            If Me.ActiveControl Is txtView Then
                FormatObjectName(txtView, Cancel)
                If Not lvwObjects.FocusedItem Is Nothing Then lvwObjects.FocusedItem.Selected = False
                ' Any selected list item whose name no longer matches the typed text disables the
                ' toolbar actions that act on a selection.
                If lvwObjects.SelectedItems.Count > 0 Then
                    For Each o As ListViewItem In lvwObjects.SelectedItems
                        If o.Text <> txtView.Text Then DisableToolbarOptions()
                    Next
                End If
            End If
            ' Runs for any change while some control is active, even when the change was made by
            ' code into an unfocused box.
            UpdateFileMenu("")
        End If
    End Sub

    Private Sub txtview_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtView.KeyPress
        ' Keys.Space (32) and Keys.Return (13) match the character codes, so the key values can be
        ' compared with KeyAscii directly.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Clears the selected text when a space is typed; FormatObjectName may still change or
        ' swallow the space itself.
        If KeyAscii = Keys.Space Then txtView.SelectedText = ""
        ' UPGRADE_WARNING: txtView.Text has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        FormatObjectName(txtView, KeyAscii)
        ' Marks the filter as hand-typed so that txtView_Leave builds a wildcard from the text.
        ViewFilter = "***"
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A KeyAscii of 0 after formatting means the key is dropped rather than inserted.
        If KeyAscii = 0 Then eventArgs.Handled = True
        If KeyAscii = Keys.Return Then RefreshList("")
    End Sub

    ''' <summary>
    ''' Builds a string of cnt tab characters, so cnt = 3 gives three tabs; zero or a negative count
    ''' gives an empty string.
    ''' </summary>
    Private Function addTabs(ByRef cnt As Short) As String
        Dim i As Short
        addTabs = ""
        For i = 1 To cnt
            addTabs = addTabs + vbTab
        Next
    End Function

    Private Sub importObjects(ByRef objType As String)

        Dim File As String
        Dim [lib] As String
        Dim dlg As SEQUELdialog
        Dim objs
        Dim i As Short
        Dim viewOnly As Boolean

        ' Import needs a connection to browse objects on and design permission on that system; it
        ' stops early without either.
        If ActiveConnection Is Nothing Then Exit Sub
        If Not fbDesignAllowed Then
            CursorReset(True)
            safeMsgBox(String.Format("You are not authorized to import objects on {0}!", ActiveConnection.SystemName), Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If
        dlg = ActiveConnection.SEQUELdialog
        dlg.OKbuttonText = "&Import"
        dlg.flags = CType(16516, SEQUELdialog.dlgFlags)
        dlg.HelpContextID = 8001
        If objType = "QRYDFN" Then
            ' Only query definitions offer the report/view choice, with option 1 preselected;
            ' option 1 at close sets viewOnly for the paste form.
            dlg.Options = "Import Report(s)|Import View(s)"
            dlg.OptionSelected = 1
        End If
        dlg.objType = "*" + objType
        dlg.objSubtype = "*"
        dlg.objDatabase = ActiveConnection.DftDataBase
        dlg.objSyntax = ActiveConnection.DftSyntax
        dlg.objLibrary = "*LIBL"
        dlg.DialogTitle = "Select QUERY object(s) to convert"
        dlg.NameLabel = "QUERY object(s):"
        dlg.CallingFormHwnd = MyHandle
        ' Once CancelError is set, Cancel in the dialog raises an error and lands on
        ' User_Cancelled. The handler stays active for the rest of the method, so the later
        ' repository dialog's cancel and any other runtime error also end there.
        On Error GoTo User_Cancelled
        dlg.CancelError = True
        dlg.ShowOpen(0)
        File = dlg.objName
        [lib] = dlg.objLibrary
        If dlg.OptionSelected = 1 Then viewOnly = True
        ' UPGRADE_NOTE: Object dlg may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        dlg = Nothing
        If Len(File) > 0 Then

            ' The dialog returns multiple names joined by ";", so "A;B" fills CutCopyFromList with
            ' two entries, each with the chosen type and library.
            objs = Split(File, ";")
            If IsArray(objs) Then
                ReDim CutCopyFromList(UBound(objs))
                For i = 0 To UBound(objs)
                    ' UPGRADE_WARNING: Couldn't resolve default property of object objs(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CutCopyFromList(i).objName = objs(i)
                    CutCopyFromList(i).objType = objType
                    CutCopyFromList(i).objLib = [lib]
                Next
            End If
        End If

        With frmExplorerCutCopyPaste
            .FormFunction = 3
            ' In host mode the import target is the library selected in the tree. Otherwise the
            ' user picks a repository file, and the library comes from the save dialog.
            If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
                ' In host mode the target is the selected library, so LibraryNode must be set
                ' here.
                If LibraryNode Is Nothing Then
                    CursorReset(True)
                    safeMsgBox("Select a library to import into.", Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    Exit Sub
                End If
                CutCopyToLibrary = LibraryNode.Text
            Else
                'Select pfr file and library 
                Dim fd As SEQUELdialogIFS
                Dim idx As Integer
                fd = ActiveConnection.SEQUELdialogIFS
                fd.CancelError = True
                fd.flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgWarnIfExists + SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
                fd.RepositoryOnly = True
                fd.RepositoryLibrary = ActiveConnection.DftRepositoryLib

                idx = getRepoIndex(tvwRepo.SelectedNode)
                ' The save dialog opens in the repository's current folder, or in its root path
                ' when no folder has been set.
                If ActiveConnections.SwsServer.Repositories(idx).CurrentFolder.Length = 0 Then
                    fd.FilePath = ActiveConnections.SwsServer.Repositories(idx).path
                Else
                    fd.FilePath = ActiveConnections.SwsServer.Repositories(idx).CurrentFolder
                End If
                fd.CallingFormHwnd = CInt(Handle)
                fd.DialogTitle = "Save to Repository"
                fd.OKbuttonText = "Save"
                ' The file filter follows the object type: QMFORM imports save as report files,
                ' and all other types save as view files.
                If objType = "QMFORM" Then
                    fd.filter = "ShowCase files (*.vptreporth)|*.vptreporth"
                Else
                    fd.filter = "ShowCase files (*.vptview)|*.vptview"
                End If

                fd.ShowSave(0, True)
                CutCopyToLibrary = fd.RepositoryLibrary
                fd = Nothing
            End If
            .PasteConnection = ActiveConnection
            .viewOnly = viewOnly
            ' The paste form does the import, using CutCopyFromList, CutCopyToLibrary, the
            ' connection and viewOnly set above.
            .ShowDialog(ActiveConnections.COMFormWindow)
            ' WM_NCACTIVATE with a nonzero wParam redraws the host window's title bar as active
            ' after the modal form closes.
            If ActiveConnections.COMFormHwnd <> 0 Then SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End With
        ' Keeps the normal path from falling into the cancel label's CursorReset(False).
        Exit Sub
User_Cancelled: CursorReset(False)
    End Sub


    '--------------------------------------------------------------------------------------------------
    Private Sub updateLoggingMenu()
        miVPlogging.Checked = gbDebugLogging
    End Sub
    Private Sub ViewPointLog()
        Dim ls As String

        ls = Utility.LogPath
        ' The log path is checked first so that a missing file gets a plain message instead of an
        ' exception from Process.Start.
        If Not My.Computer.FileSystem.FileExists(ls) Then
            MsgBox(String.Format("{0}{1}ViewPoint log not found.", ls, vbCrLf), Exclamation, "ViewPoint")
        Else
            Try
                Process.Start(ls)
            Catch ex As Exception
                ' The "{0}" slot receives an empty string, so the message runs straight from the
                ' prefix to the exception text.
                MsgBox(String.Format("frmExplorer_ViewpointLog: {0} {1}{2}Viewpoint was unable to open {2}{3}", "", ex.Message, vbCrLf, ls), Exclamation, "Viewpoint")
                Console.WriteLine("An error occurred: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary> Query server to find out current logging status
    '''   </summary>
    Private Function CheckLogging() As Boolean

        Dim sLine As String
        Dim CommandText As String
        Dim flag As Boolean
        Dim wb As Object
        Dim stream As IO.StreamReader
        Dim sDebugLog As String
        Dim sErr As String
        Dim fFindError As Boolean
        Dim fFindTrace As Boolean
        Dim fErrorErrorLogging As Boolean
        Dim fTraceErrorLogging As Boolean

        CursorWait()

        ' The external command's output is redirected into this temp file, which is read back and
        ' then deleted.
        sDebugLog = CreateTempFile("cwbmptrc")


        Try
            CommandText = String.Format("{0} /c cwbmptrc -v > ""{1}""", Environ("comspec"), sDebugLog)
            ' Shell returns the process ID, which is used to wait until the output file is
            ' complete.
            wb = Shell(CommandText, AppWinStyle.Hide, False)
            Try
                Process.GetProcessById(CInt(wb)).WaitForExit()
            Catch ex As Exception
                'it is possible that the window has completed before this line is reached.
            End Try
            stream = My.Computer.FileSystem.OpenTextFileReader(sDebugLog)
            ' The first output line is read and dropped before the loop, so it is never matched.
            sLine = stream.ReadLine

            While stream.Peek() >= 0

                sLine = stream.ReadLine
                flag = True
                ' Select Case True: the first Case expression that is True wins. A header line
                ' sets a flag, and the Case on that flag picks up the path on the following line.
                Select Case flag
                    Case UCase(Mid(Trim(sLine), 1, 17)) = "ERROR LOGGING IS "
                        ' "ERROR LOGGING IS " is 17 characters, so the status starts at position
                        ' 18; "Error logging is ON" gives "ON" there.
                        If UCase(Mid(Trim(sLine), 18, 3)) = "OFF" Then fErrorErrorLogging = False
                        If UCase(Mid(Trim(sLine), 18, 2)) = "ON" Then fErrorErrorLogging = True
                    Case UCase(Mid(Trim(sLine), 1, 11)) = "TRACING IS "
                        ' "TRACING IS " is 11 characters, so the status starts at position 12.
                        If UCase(Mid(Trim(sLine), 12, 3)) = "OFF" Then fTraceErrorLogging = False
                        If UCase(Mid(Trim(sLine), 12, 2)) = "ON" Then fTraceErrorLogging = True
                    Case UCase(Trim(sLine)) = "ERROR LOG FILE NAME IS:"
                        fFindError = True
                    Case fFindError
                        ' sErrLogPath and sTrcLogPath keep the last parsed paths for OpenErrorLog
                        ' and OpenTraceLog; a run that finds no path leaves the old value.
                        sErrLogPath = Trim(sLine)
                        fFindError = False
                    Case UCase(Trim(sLine)) = "TRACE FILE NAME IS:"
                        fFindTrace = True
                    Case fFindTrace
                        sTrcLogPath = Trim(sLine)
                        fFindTrace = False
                End Select

            End While
            stream.Close()
            DeleteFile(sDebugLog)
            ' The above code is needed in light of bug 65589 fix (Vianet 287410) in Sept 05 patch (V5R4)
            miRecordError.Checked = fErrorErrorLogging
            miRecordTrace.Checked = fTraceErrorLogging

        Catch ex As Exception
            sErr = String.Format("frmExplorer_CheckLogging: {0}", ex.Message)
            DebugPrint(sErr)
            ' Failures are only written to the debug log, and the method still returns True.
            sErr = "Cwbmptrc failed - there may be a problem with Access Client Solutions, try CWBMPTRC from a PC command line."
            DebugPrint(sErr)
        End Try

        CursorReset(False)

        Return True 'We return true no matter what now.  
        'VP will run the SQLPCSM job if the cwbmptrc doesn't run or 
        'tell us if error logging is turned on or off.

    End Function


    Private Sub OpenErrorLog()
        Try
            ' Opens whatever path CheckLogging last stored; if it was never set, the error is
            ' caught and shown.
            Process.Start(sErrLogPath)
        Catch ex As Exception
            MsgBox(String.Format("frmExplorer_OpenErrorLog: {0} {1}{2}Viewpoint was unable to open {2}{3}", "", ex.Message, vbCrLf, sErrLogPath), Exclamation, "Viewpoint")
            Console.WriteLine("An error occurred: " & ex.Message)
        End Try
    End Sub

    Private Sub OpenTraceLog()
        Try
            Process.Start(sTrcLogPath)
        Catch ex As Exception
            MsgBox(String.Format("frmExplorer_OpenTraceLog: {0} {1}{2}Viewpoint was unable to open {2}{3}", "", ex.Message, vbCrLf, sTrcLogPath), Exclamation, "Viewpoint")
            Console.WriteLine("An error occurred: " & ex.Message)
        End Try
    End Sub
    '----------------------------------------------------------------------------------
    Private Sub startLogging(ByRef dbg As Boolean)
        Dim s As String
        Dim AS400info As String
        Dim connection As SEQUELconnection
        ' The flag is pushed to the form global, the utility module, the menu check and every
        ' connection, so all of them log alike.
        gbDebugLogging = dbg
        Utility.gbDebugLogging = dbg
        updateLoggingMenu()
        ActiveConnections.DebugLogging = gbDebugLogging
        If dbg Then
            ' special info dump if debug logging true
            s = "frmExplorer_startLogging turned on"
            DebugPrint(s)
            If ActiveConnection Is Nothing Then
                s = "frmExplorer_startLogging: no active systems"
                DebugPrint(s)
            Else
                For Each connection In ActiveConnections
                    s = String.Format("frmExplorer_startLogging connected to system: {0}{1}{2}", connection.SystemName, vbTab, connection.DBMSVersion)
                    DebugPrint(s)
                    s = String.Format("SEQUEL version: {0}{1}", vbTab, connection.SEQUELVersion)
                    DebugPrint(s)
                    ' The special-values string is read by fixed position: characters 1-10, 11-20,
                    ' 21-26, 27-32, 33-38, 39-44, 45-54 and 55-64 fill the job and date/time lines
                    ' below.
                    AS400info = connection.GetSpecialValues
                    s = String.Format("OS/400 Job: {0}{1}/{2}/{3}   Current User: {4}", Mid(AS400info, 45, 10), Mid(AS400info, 21, 6), Trim(Mid(AS400info, 11, 10)), Trim(Mid(AS400info, 1, 10)), Trim(Mid(AS400info, 55, 10)))
                    DebugPrint(s)
                    s = String.Format("Date/Time:  {0} {1}  JobDate:{2}", Mid(AS400info, 33, 6), Mid(AS400info, 39, 6), Mid(AS400info, 27, 6))
                    DebugPrint(s)
                Next connection
            End If
        End If
    End Sub

    ' UPGRADE_WARNING: Form event ActiveConnection.GotLibrary has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
    Private Sub ActiveConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles ActiveConnection.GotLibrary

        ' Only library events raised for this window are handled; events aimed at other handles
        ' are ignored.
        If EventTarget = MyHandle Then
            If Me.InvokeRequired Then
                ' The event can arrive off the UI thread, so it is marshalled with Invoke before
                ' libraryList or the tree is touched.
                Me.Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), New Object() {LibraryName, EventTarget})
            Else
                InnerGotLibrary(LibraryName, EventTarget)
            End If
        End If

    End Sub

    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)
        Dim i As Short

        If EventTarget <> MyHandle Then Exit Sub
        ' Each arriving name extends the library-load timeout, so a long list does not time out
        ' while it is still streaming.
        addTimeToTimeout(GettingLibrariesTimeout)
        ' An empty name is the end marker: the timeout is marked finished and the collected list
        ' is turned into tree nodes.
        If LibraryName = "" Then
            GettingLibrariesTimeout.finishedFlag = True
            gotLibraries()
            Exit Sub
        End If
        ' Each name goes one slot past the current upper bound. gotLibraries reads from index 1,
        ' so slot 0 is not used for names.
        i = (UBound(libraryList) + 1)
        ReDim Preserve libraryList(i)
        libraryList(i) = LibraryName
    End Sub

    ''' <summary> Got  server's library list.</summary>
    Private Sub gotLibraries()
        Dim i As Short
        Dim ub As Short
        ub = UBound(libraryList)
        Dim libnode As TreeNode = Nothing
        Dim SystemName As String

        SystemName = ActiveConnection.SystemName
        ' UPGRADE_TODO: On Error Resume Next behavior must be modified for each Resume Next in this method to work properly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        On Error Resume Next

        ' ub > 0 means at least one name arrived after slot 0.
        If ub > 0 Then  'Library List found
            ' Walks the children backward so that removing a node does not shift the ones still to
            ' be visited.
            For n As Integer = SystemNode.Nodes.Count - 1 To 0 Step -1
                libnode = SystemNode.Nodes(n)
                If libnode.ImageIndex = 6 Then
                    libnode.Remove()
                End If
            Next
            For i = 1 To ub
                If Len(libraryList(i)) > 0 Then
                    Dim ln1 As TreeNode
                    Dim alreadyFound As Boolean
                    alreadyFound = False
                    ' Skips names that already have a node under this system, so the same library
                    ' name appears only once.
                    For Each ln1 In SystemNode.Nodes
                        If ln1.Text = libraryList(i) Then
                            alreadyFound = True
                            Exit For
                        End If
                    Next

                    If Not alreadyFound Then
                        libnode = SystemNode.Nodes.Add(libraryList(i))
                        libnode.ImageIndex = imgIcons.icoclosedfolder
                        ' The library whose name matches the combo text, ignoring case, becomes
                        ' LibraryNode and the tree selection.
                        If StrComp(libraryList(i), cboLibrary.Text, CompareMethod.Text) = 0 Then
                            LibraryNode = libnode
                            tvwAS400.SelectedNode = LibraryNode
                        End If
                    End If
                End If
            Next i
        Else 'Library List not found
            If SystemNode.ImageIndex = 6 Then
                SystemNode.FirstNode.Text = String.Format("Connected to {0}", SystemName)
                SystemNode.Collapse()
            End If
            safeMsgBox(String.Format("Library {0} not found", sOpenLibrary), Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
        End If
        CursorReset(False)
        UpdateStatus("Ready...")
        ' LockWindowUpdate(0) turns painting back on for whichever window was locked during
        ' loading.
        LockWindowUpdate(0)
        GettingLibraries = False
        '----------------------------------------------------------------------------------------
        GettingLibrariesTimeout.finishedFlag = True
        '----------------------------------------------------------------------------------------
    End Sub



    Private Sub cmdOpen_Click(sender As Object, e As EventArgs)
        Select Case tabExplorer.SelectedIndex
            ' Tabs 0 and 1 open the selected object, and tab 2 starts a new view; any other tab
            ' does nothing.
            Case 0, 1 : ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
            Case 2 : newSEQUELview(False)
        End Select
    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        ' UPGRADE_WARNING: Couldn't resolve default property of object cboType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Select Case cboType.SelectedIndex
            Case 0 : cboType.Tag = "SQL*"
            Case 1 : cboType.Tag = "SQLVIEW*"
            Case 2 : cboType.Tag = "SQLRPT"
            Case 3 : cboType.Tag = "SQLRPTC*"
            Case 4 : cboType.Tag = "SQLSCR*"
            Case 5 : cboType.Tag = "SQLTBLV*"
            Case 6 : cboType.Tag = "SQLTBLC*"
            Case 7 : cboType.Tag = "SQLAPP"
            Case 8 : cboType.Tag = "SQLDASH"
        End Select
        ResetExplorerViewName()
        ' UPGRADE_WARNING: Form property frmExplorer.ActiveControl has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        If Not Me.ActiveControl Is Nothing Then
            ' The list is reloaded only when the user changed the combo, not when code set the
            ' index.
            If StrComp(Me.ActiveControl.Name, "cboType", CompareMethod.Text) = 0 Then RefreshList("")
        End If
    End Sub

    Private Sub cboLibrary_Click(sender As Object, e As EventArgs) Handles cboLibrary.Click

    End Sub

    Private Sub cboLibrary_DropDown(sender As Object, e As EventArgs) Handles cboLibrary.DropDown

    End Sub
    Private Sub cboLibrary_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboLibrary.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Space Then cboLibrary.SelectedText = ""
        ' UPGRADE_WARNING: cboLibrary.Text has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        FormatObjectName(cboLibrary, KeyAscii)
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        ' Return reloads the list for the typed library and moves focus to the list.
        If KeyAscii = Keys.Return Then
            RefreshList("")
            lvwObjects.Focus()
        End If
    End Sub
    Private Sub cboLibrary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLibrary.SelectedIndexChanged

    End Sub
    Private Sub cboLibrary_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboLibrary.SelectionChangeCommitted
        ' UPGRADE_WARNING: Couldn't resolve default property of object cboLibrary.SelectedItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cboLibrary.Text = cboLibrary.SelectedItem
        ' UPGRADE_WARNING: Form property frmExplorer.ActiveControl has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        If Me.ActiveControl Is cboLibrary Then
            RefreshList("")
            ResetExplorerViewName()
        End If
    End Sub

    Private Sub cboLibrary_TextChanged(sender As Object, e As EventArgs) Handles cboLibrary.TextChanged
        Dim skip As Short
        FormatObjectName(cboLibrary, skip)
        If Not lvwObjects.FocusedItem Is Nothing Then lvwObjects.FocusedItem.Selected = False
        ResetExplorerViewName()
    End Sub

    Private Sub lvwObjects_AfterLabelEdit(sender As Object, e As LabelEditEventArgs) Handles lvwObjects.AfterLabelEdit
        EditingObjectName = False
        ' In VB an empty string equals vbNullString, so both a cancelled edit and an empty label
        ' skip the rename.
        If Not e.Label = vbNullString Then
            Dim errmsg As String = ""
            ' The new name is checked as a *USRSPC in the library shown in the combo; on a clash
            ' the edit is cancelled and reopened on the same item.
            If ObjectExists(ActiveConnection, e.Label, cboLibrary.Text, "*USRSPC", errmsg, False) Then
                safeMsgBox("An object with this name already exists.", Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                e.CancelEdit = True
                lvwObjects.FocusedItem.BeginEdit()
            Else
                ' lvwObjects.Tag holds the name before the edit. A True result from
                ' RunAS400Command is treated as a failed rename, which shows the job log and
                ' reverts the label.
                If ActiveConnection.RunAS400Command(String.Format("RNMOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) NEWOBJ({2})", cboLibrary.Text, lvwObjects.Tag, e.Label), False) Then
                    errmsg = String.Format("Failed to rename object {0}", lvwObjects.Tag)
                    ShowJobLogMessage(errmsg, ActiveConnection.SystemName, Nothing, Nothing)
                    e.CancelEdit = True
                End If
            End If
        End If
    End Sub
    Private Sub setCurrentSystem(systemName As String, Optional setSelected As Boolean = False)
        Dim systemNd As TreeNode
        Dim idx As Int16
        DebugPrint("----setCurrentSystem - " & systemName)
        If SystemNode IsNot Nothing Then
            ' Comparison ignores case. When the system is already current, only the optional tree
            ' selection is applied.
            If StrComp(SystemNode.Text, systemName, CompareMethod.Text) = 0 Then
                If setSelected Then
                    tvwAS400.SelectedNode = SystemNode
                End If
                Exit Sub
            Else
                SystemNode = Nothing
            End If
        End If

        ' search for the system
        For Each systemNd In tvwAS400.Nodes
            If StrComp(systemName, systemNd.Text, CompareMethod.Text) = 0 Then
                SystemNode = systemNd
                Exit For
            End If
        Next
        ' also set the combobox
        ' where is the current system in the list?
        For idx = 0 To existingSystems.Count - 1
            If systemName = existingSystems(idx) Then
                selExistingSystem = idx
                cboRecentHost.SelectedIndex = idx
                Exit For
            End If
        Next
        If setSelected Then tvwAS400.SelectedNode = SystemNode
        ' The library combo is filled from the system node's Tag.
        SetcboLibrary(SystemNode.Tag)
        SetAllowed()
        UpdateFileMenu("")
    End Sub

    Private Sub cboSystemRecent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRecentHost.SelectedIndexChanged
        ' Case-sensitive check that skips the work when the combo already shows the current
        ' system.
        If SystemNode Is Nothing OrElse Not SystemNode.Text.Equals(cboRecentHost.Text) Then
            setCurrentSystem(cboRecentHost.Text, True)
            LoadRecent()
        End If
    End Sub

    Private Sub tvwAS400_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwAS400.AfterSelect
        DebugPrint("---tvwAS400_AfterSelect - Start")
        ' Only keyboard and mouse selections are handled, so the SelectedNode changes made in
        ' setCurrentSystem do not re-enter this handler.
        If e.Action = TreeViewAction.ByKeyboard Or e.Action = TreeViewAction.ByMouse Then
            DebugPrint("---tvwAS400_AfterSelect - e.Action=" & CInt(e.Action))
            If e.Node.Parent Is Nothing Then
                DebugPrint("---tvwAS400_AfterSelect - e.Node.Parent Is Nothing")
                setCurrentSystem(e.Node.Text, True)
                LibraryNode = Nothing
            Else
                DebugPrint("---tvwAS400_AfterSelect - e.Node.Parent Is Something")
                setCurrentSystem(e.Node.Parent.Text)  'we do this when we select an object (library) lower in the tree
                LibraryNode = e.Node
                SetcboLibrary(e.Node.Text)
                ' A library is opened only on a mouse click, so moving through the tree with the
                ' arrow keys does not open each library.
                If e.Action = TreeViewAction.ByMouse Then openLibrary()
            End If

        End If
        DebugPrint("---tvwAS400_AfterSelect - End")
    End Sub

    Private Sub tvwAS400_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvwAS400.BeforeExpand
        ' Static flag that blocks re-entry while setCurrentSystem and RefreshList run, in case
        ' they raise another expand of the same tree.
        Static fRepCut As Boolean
        ' Acts only on top-level system nodes, and only while a control has focus.
        If Not fRepCut AndAlso Me.ActiveControl IsNot Nothing AndAlso e.Node.Parent Is Nothing Then
            fRepCut = True
            setCurrentSystem(e.Node.Text, True)
            RefreshList("")
            fRepCut = False
        End If
    End Sub

End Class
