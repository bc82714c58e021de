' Keeps the explorer form in step with the user's choices and with the settings saved in the
' registry. It writes column layouts, the splitter position, the last library, the library list
' and the object filter through RegUtil and save helpers. SelectDependentView sends the choice of
' an existing view to either a host user-space dialog or a repository file browser, depending on
' the connection mode. Both paths set cboLibrary and the selected-object fields before calling the
' same new-table or new-report routines, so those routines depend on that state. SetAllowed turns
' the matching connection's permissions into menu states, and other routines start external
' programs with Shell or ShellExecute.
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Public Sub ResetExplorerViewName()
        ' The "***" value is emptied first, so it never reaches the text box through the
        ' assignment below.
        If ViewFilter = "***" Then ViewFilter = ""
        ' InStr returns 0 when the text has no asterisk, which is taken to mean the box still
        ' holds an unedited value. Otherwise the box is cleared only when its text equals the
        ' focused list item's text.
        If InStr(txtView.Text, "*") = 0 Then
            'the user has not changed it
            txtView.Text = ViewFilter
        ElseIf Not lvwObjects.FocusedItem Is Nothing Then
            If lvwObjects.FocusedItem.Text = txtView.Text Then
                txtView.Text = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the administrator program by its bare file name, so Shell looks for it through the
    ''' normal executable search. The " /Z" switch is added only while debug logging is on.
    ''' </summary>
    Private Sub RunAdministrator()
        Dim tmpCmd As String

        Try
            tmpCmd = "SEQUEL_Admin.exe"
            If ActiveConnections.DebugLogging Then
                tmpCmd = tmpCmd + " /Z"
            End If
            ' With Wait set to False, Shell returns at once with the new process ID, which is what
            ' gets logged. A launch failure raises an exception and lands in the Catch block.
            DebugPrint(CStr(Shell(tmpCmd, AppWinStyle.NormalFocus, False)))
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer_RunAdministrator error: {0}", ex.Message))
            MsgBox("Unable to run ViewPoint Administrator.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the object list's columns in on-screen order, not collection order. The outer loop
    ''' steps through display positions 0 to n-1, and the inner loop finds the header at that
    ''' position. Each entry is a one-character code followed by the width times 15, with vbCr
    ''' between entries. Visible columns come first and zero-width columns are appended after them.
    ''' Example: A at width 100 in position 0, B at width 0 in position 1, and C at width 50 in
    ''' position 2 give "A1500" vbCr "C750" vbCr "B0".
    ''' </summary>
    Private Sub SaveExistingObjectPropertySettings()
        'save in registry
        'for each column
        Dim tmpColWidth As Integer
        Dim i As Int16
        Dim remainingProps As String = ""
        Dim tmpShowProps As String = ""    'positions for displayed properties
        Dim lvHeader As ColumnHeader
        Dim tmpCode As String

        For i = 0 To (lvwObjects.Columns.Count - 1)
            For Each lvHeader In lvwObjects.Columns
                If (lvHeader.DisplayIndex = i) Then
                    ' Header names must be at least 11 characters long. The text after that prefix
                    ' is the column code.
                    tmpCode = lvHeader.Name.Substring(11)
                    If tmpCode.Length <> 1 Then
                        'this is not a standard header. It is a repository attribute
                        Exit For
                    End If
                    tmpColWidth = lvHeader.Width
                    If (tmpColWidth > 0) Then
                        If (tmpShowProps.Length > 0) Then
                            tmpShowProps = tmpShowProps & vbCr
                        End If
                        tmpShowProps = tmpShowProps & tmpCode
                        ' The stored width is the pixel width times 15, so code that reads it back
                        ' must divide by 15.
                        tmpShowProps = tmpShowProps & CStr(tmpColWidth * 15)
                    Else
                        If remainingProps.Length > 0 Then
                            remainingProps = remainingProps & vbCr
                        End If
                        remainingProps = remainingProps & tmpCode
                        remainingProps = remainingProps & CStr(tmpColWidth * 15)  'store last column width
                    End If
                    Exit For
                End If
            Next lvHeader
        Next i
        If remainingProps.Length > 0 Then
            tmpShowProps = tmpShowProps & vbCr & remainingProps
        End If
        SaveExplorerShowObjectProps(tmpShowProps)

        ' The splitter position is saved together with the column layout.
        SaveExplorerTreeSize(splitExplorer.SplitterDistance)
    End Sub

    ''' <summary>
    ''' The library list is skipped only when the whole string equals QTEMP in any case. The
    ''' previously saved value then stays in place.
    ''' </summary>
    Public Sub SaveLastLibl(ByRef SystemName As String, ByRef libl As String)

        'save as name
        If StrComp(libl.ToUpperInvariant, "QTEMP", CompareMethod.Text) <> 0 Then
            RegUtil.SetSystemSetting(SystemName, "LastLibl", libl)
        End If

    End Sub

    Public Sub SaveLastLibrary(ByRef SystemName As String, ByRef library As String)
        Try
            ' Only the form instance whose Tag is "ViewPoint Explorer" records the last library.
            ' Other instances leave without saving, and any error is logged and swallowed.
            If StrComp(CStr(Tag), "ViewPoint Explorer", CompareMethod.Text) <> 0 Then
                Exit Sub
            End If
            'save the last library used
            If StrComp(library, "QTEMP", CompareMethod.Text) <> 0 Then
                RegUtil.SetSystemSetting(SystemName, "LastLibrary", library)
            End If
        Catch e As Exception
            DebugPrint(String.Format("frmExplorer_SaveLastLibrary error: {0}", e.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The filter is stored as a general setting rather than per system, so every system shares one
    ''' last object filter.
    ''' </summary>
    Public Sub SaveLastObjectFilter(ByRef SystemName As String, ByRef ObjectFilter As String)
        'save the last object Filter used
        RegUtil.SetGeneralSetting("LastObjectFilter", ObjectFilter)
    End Sub

    ''' <summary>
    ''' Saves every column of the recent list, hidden ones included, in display order. Each entry is
    ''' the name after its 10-character prefix followed by the width times 15. Example: X at width
    ''' 80 followed by Y at width 120 gives "X1200" vbCr "Y1800".
    ''' </summary>
    Private Sub SaveRecentObjectPropertySettings()
        Dim i As Int16
        Dim tmpShowProps As String = ""    'positions for displayed properties
        Dim lvHeader As ColumnHeader

        'get the display properties now
        For i = 0 To (lvwRecent.Columns.Count - 1)
            ' The separator is added before every position after the first, so the string always
            ' has one vbCr fewer than there are columns.
            If i > 0 Then
                tmpShowProps = tmpShowProps & vbCr
            End If
            For Each lvHeader In lvwRecent.Columns
                If lvHeader.DisplayIndex = i Then
                    tmpShowProps = tmpShowProps & lvHeader.Name.Substring(10) & (lvHeader.Width * 15)
                    Exit For
                End If
            Next lvHeader
        Next i
        SaveExplorerShowRecentProps(tmpShowProps)
    End Sub

    Private Sub SelectDependentView(ByRef newObjecttype As SEQUELobject.ObjectTypeEnum)
        ' Modes other than host and repository fall through, and nothing happens.
        Select Case ActiveConnections.Mode
            Case SEQUELconnections.enum_mode.host
                SelectDependentViewUserSpace(newObjecttype)
            Case SEQUELconnections.enum_mode.repository
                SelectDependentViewRepository(newObjecttype)
        End Select
    End Sub

    ''' <summary>
    ''' Host path. A Table request leaves fullObject False, which drops the description flag from
    ''' the dialog. The dialog lists SQLV* user spaces in the default view-creation library and
    ''' requires the chosen object to exist.
    ''' </summary>
    Private Sub SelectDependentViewUserSpace(ByRef newObjecttype As SEQUELobject.ObjectTypeEnum)
        Dim tmpCrtLib As String
        Dim tmpObj As SEQUELobject
        Dim tmpDialog As SEQUELdialog
        Dim fullObject As Boolean = True

        tmpCrtLib = ActiveConnection.DftViewCrtLib
        tmpObj = New SEQUELobject

        Select Case newObjecttype
            Case SEQUELobject.ObjectTypeEnum.Table
                tmpObj.TableName = "*CREATE"
                fullObject = False
            Case SEQUELobject.ObjectTypeEnum.ClientTable
                tmpObj.TableName = "*CREATE"
            Case SEQUELobject.ObjectTypeEnum.ClientReport
                tmpObj.ReportName = "*CREATE"
            Case SEQUELobject.ObjectTypeEnum.HostReport
                tmpObj.ReportName = "*CREATE"
        End Select

        tmpDialog = ActiveConnection.SEQUELdialog

        'show the Explorer view dialog
        With tmpDialog
            .HelpContextID = CInt(Me.HelpProvider1.GetHelpKeyword(Me))
            ' The dialog flags are separate bit values, so adding them combines them the same way
            ' Or would.
            .flags = SEQUELdialog.dlgFlags.dlgCenterDialog + SEQUELdialog.dlgFlags.dlgShowFavorites
            If fullObject = True Then
                .flags = .flags + SEQUELdialog.dlgFlags.dlgShowDescription
            End If
            .objType = "*USRSPC"
            .objSubtype = "SQLV*"
            .objDatabase = "*SEQUEL"
            .objLibrary = tmpCrtLib
            .objectMustExist = True
            ' Only the two table types offer a second option, so the user can also choose a host
            ' table. OptionSelected 0 starts on Views.
            If (newObjecttype = SEQUELobject.ObjectTypeEnum.Table) Or _
               (newObjecttype = SEQUELobject.ObjectTypeEnum.ClientTable) Then
                .DialogTitle = "Select existing view or table"
                .Options = "Views|Host Tables"
                .OptionSelected = 0
            Else
                .DialogTitle = "Select existing view"
            End If
            .NameLabel = "SEQUEL object:"
            .CallingFormHwnd = MyHandle

            ' With CancelError set, cancelling the dialog raises an error. The error jumps to
            ' checkReturn and skips every step that would start a new object.
            On Error GoTo checkReturn
            .CancelError = True
            .ShowOpen(0)
        End With
        ' _SelObjName must be set before the new-object routines are called, because this is how
        ' the selection reaches them.
        _SelObjName = tmpDialog.selectedFileName
        ' A non-empty objName means the user confirmed a choice. The dialog's library then goes
        ' into cboLibrary before the matching routine runs.
        If Len(tmpDialog.objName) Then
            LastBand = "PopupMenu"
            cboLibrary.Text = tmpDialog.objLibrary

            If newObjecttype = SEQUELobject.ObjectTypeEnum.Table Then
                Call newSEQUELtable()
            ElseIf newObjecttype = SEQUELobject.ObjectTypeEnum.ClientTable Then
                Call newSEQUELclientTable()
            ElseIf newObjecttype = SEQUELobject.ObjectTypeEnum.ClientReport Then
                Call newSEQUELclientreport()
            ElseIf newObjecttype = SEQUELobject.ObjectTypeEnum.HostReport Then
                newSEQUELreport()
            End If
        End If

checkReturn:
        tmpDialog = Nothing
    End Sub

    ''' <summary>
    ''' Repository path. Nothing happens unless a repository node is selected in tvwRepo. The
    ''' browser opens at the repository's current folder, or at its root path when no current folder
    ''' is set. It lists only existing .vptview files.
    ''' </summary>
    Private Sub SelectDependentViewRepository(ByRef newObjecttype As SEQUELobject.ObjectTypeEnum)
        Dim tmpCrtLib As String
        Dim tmpObj As SEQUELobject
        Dim tmpDialog As SEQUELdialogIFS  'allows the file to be saved in the IFS or other folder
        Dim tmpGalrinorInfo As GalrinorFileStruct
        Dim repoindex As Integer

        tmpCrtLib = ActiveConnection.DftViewCrtLib
        tmpObj = New SEQUELobject

        Select Case newObjecttype
            Case SEQUELobject.ObjectTypeEnum.Table
                tmpObj.TableName = "*CREATE"
            Case SEQUELobject.ObjectTypeEnum.ClientTable
                tmpObj.TableName = "*CREATE"
            Case SEQUELobject.ObjectTypeEnum.ClientReport
                tmpObj.ReportName = "*CREATE"
            Case SEQUELobject.ObjectTypeEnum.HostReport
                tmpObj.ReportName = "*CREATE"
        End Select
        If Not (tvwRepo.SelectedNode Is Nothing) Then
            repoindex = Me.getRepoIndex(tvwRepo.SelectedNode)
            tmpDialog = ActiveConnection.SEQUELdialogIFS

            'show the Browse form
            With tmpDialog
                .CancelError = True

                .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog + _
                         SEQUELdialogIFS.IFSdlgFlags.IFSdlgFileMustExist
                .RepositoryOnly = True
                .CallingFormHwnd = Me.Handle
                If ActiveConnections.SwsServer.Repositories.Item(repoindex).CurrentFolder.Length = 0 Then
                    .FilePath = ActiveConnections.SwsServer.Repositories.Item(repoindex).Path
                Else
                    .FilePath = ActiveConnections.SwsServer.Repositories.Item(repoindex).CurrentFolder
                End If
                .DialogTitle = "Repository Browser"
                .filter = "ShowCase files (*.vptview)|*.vptview"
                Try
                    ' The cancel is reported as an exception because CancelError is True. The
                    ' Catch leaves the method before any field changes.
                    .ShowSelect(0, True)
                Catch ex As Exception
                    'just exit if the user cancels
                    Exit Sub
                End Try
            End With
            ' The chosen file is turned into system, library and object details. The method
            ' continues only when a library comes back and the system equals the active
            ' connection's, so a view from another system is silently ignored.
            tmpGalrinorInfo = CurrentRepository.GetGalrinorInfo(tmpDialog.FilePath, tmpDialog.FileName)
            If Not tmpGalrinorInfo.lib Is Nothing Then
                If tmpGalrinorInfo.system = ActiveConnection.SystemName Then
                    'set the library and object before continuing
                    cboLibrary.Text = tmpGalrinorInfo.lib
                    txtView.Text = tmpGalrinorInfo.obj
                    ' These four fields carry the selection and its repository location to the
                    ' new-object routines called below.
                    _SelObjName = tmpGalrinorInfo.obj
                    _SelObjRepoFileName = tmpGalrinorInfo.RepositoryFileName
                    _SelObjRepoFilePath = tmpGalrinorInfo.RepositoryFilePath
                    _SelObjRepoName = tmpGalrinorInfo.RepositoryName

                    'free the Dialog
                    tmpDialog = Nothing

                    LastBand = "PopupMenu"

                    Select Case newObjecttype
                        ' Unknown objects and applications are accepted but start nothing.
                        Case SEQUELobject.ObjectTypeEnum.Unknown
                            'do nothing
                        Case SEQUELobject.ObjectTypeEnum.Application
                            'do nothing
                        Case SEQUELobject.ObjectTypeEnum.Table
                            newSEQUELtable()
                        Case SEQUELobject.ObjectTypeEnum.ClientTable
                            newSEQUELclientTable()
                        Case SEQUELobject.ObjectTypeEnum.ClientReport
                            newSEQUELclientreport()
                        Case SEQUELobject.ObjectTypeEnum.HostReport
                            newSEQUELreport()
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a SendTo.exe command line in the form "-files" followed by each log path in quotes,
    ''' then the recipient and subject switches. The command is run from the application folder
    ''' through ShellExecute with show command 0. With VPLogOnly True, only the ViewPoint log is
    ''' attached.
    ''' </summary>
    Private Sub SendLogs(ByVal VPLogOnly As Boolean)
        Dim pathlocal As String
        Dim cmd As String
        Dim Msg As String
        Dim retval As Integer

        cmd = "-files "
        'add ViewPoint Log
        On Error GoTo viewpointlogerror
        pathlocal = Utility.LogPath
        ' Dir returns an empty string when the file does not exist. The missing log is then
        ' reported rather than added to the command.
        If Dir(pathlocal) = "" Then
            Msg = "ViewPoint log not found." & vbCr
        Else
            cmd = cmd & """" & pathlocal & """" & " "
        End If
        If VPLogOnly = False Then
            'add .NET Provider Trace Log
            pathlocal = ParseParameters.GetShortPath(sTrcLogPath)
            If pathlocal = "" Then
                Msg = Msg & ".NET Provider trace log not found." & vbCr
            Else
                cmd = cmd & """" & pathlocal & """" & " "
            End If

            'add .NET Provider Error Log
            pathlocal = ParseParameters.GetShortPath(sErrLogPath)
            If pathlocal = "" Then
                Msg = Msg & ".NET Provider error log not found." & vbCr
            Else
                cmd = cmd & """" & pathlocal & """" & " "
            End If
        End If
        ' Missing logs are collected into one message, and the user is asked whether to send the
        ' rest. Only a Yes result goes on.
        If Msg <> Nothing Then
            retval = MsgBox(String.Format("{0}{1}Continue anyway?", Msg, vbCr), vbOKCancel + vbQuestion + vbAbortRetryIgnore, "ViewPoint Send To..")
            If retval <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        cmd = cmd & " -to ""logs@support.example"" -subject ""ViewPoint Logs""  "
        retval = ShellExecute(Handle.ToInt32, "", My.Application.Info.DirectoryPath & "\SendTo.exe", cmd, "", 0)
        Return
' Reached through On Error from any failing step above, including the ShellExecute launch.
viewpointlogerror:
        MsgBox("ViewPoint was unable to send the files.", vbExclamation, "ViewPoint")
    End Sub

    ''' <summary>
    ''' Every permission defaults to True. The first connection whose SystemName equals the selected
    ''' saved system then overrides the defaults. If no connection matches, or the lookup throws,
    ''' the flags that were already set stay as they are.
    ''' </summary>
    Public Sub SetAllowed()
        Dim tmpActiveConnection As SEQUELconnection

        fbAllowTBL = True
        fbAllowClientRW = True
        fbAllowRW = True
        fbDesignAllowed = True
        fbAllowScript = True
        fbAllowScriptView = True
        fbAllowESend = True
        fbAllowWhsBldSet = True
        fbAllowWhsBldDef = True
        'pass the allowed properties - compare saved selected system name with each connection
        Try
            If ActiveConnections.count > 0 Then
                For Each tmpActiveConnection In ActiveConnections
                    If tmpActiveConnection.SystemName.CompareTo(existingSystems.Item(selExistingSystem).ToString) = 0 Then
                        fbAllowTBL = tmpActiveConnection.AllowTBL
                        ' Client reports are allowed only when AllowClientReport is an empty
                        ' string.
                        fbAllowClientRW = tmpActiveConnection.AllowClientReport = ""
                        fbAllowRW = tmpActiveConnection.AllowRW
                        fbDesignAllowed = tmpActiveConnection.DftAllowDesign
                        ' Script, script view and both warehouse options all follow DftAllowCmd.
                        ' Script view is then narrowed further by the version check.
                        fbAllowScript = tmpActiveConnection.DftAllowCmd
                        fbAllowESend = tmpActiveConnection.AllowEsend
                        fbAllowScriptView = tmpActiveConnection.DftAllowCmd
                        'SEQUEL servers before 10.26 have no Script View
                        If tmpActiveConnection.SEQUELVersion < "10.26.000000" Then
                            fbAllowScriptView = False
                        End If
                        fbAllowWhsBldSet = tmpActiveConnection.DftAllowCmd
                        fbAllowWhsBldDef = tmpActiveConnection.DftAllowCmd
                        Exit For
                    End If
                Next
            End If
        Catch
        End Try
        ' Several menu items share one flag. Client tables follow fbAllowTBL, the application item
        ' follows fbAllowScript, and Open, Open Underlying and New all follow fbDesignAllowed.
        UpdateMenuItem("miSEQUELTable", fbAllowTBL, True)
        UpdateMenuItem("miSEQUELClientTable", fbAllowTBL, True)
        UpdateMenuItem("miSEQUELReport", fbAllowRW, True)
        UpdateMenuItem("miSEQUELClientReport", fbAllowClientRW, True)
        UpdateMenuItem("miSEQUELScript", fbAllowScript, True)
        UpdateMenuItem("miSEQUELScriptView", fbAllowScriptView, True)
        UpdateMenuItem("miSEQUELapp", fbAllowScript, True)
        UpdateMenuItem("miOpen", fbDesignAllowed, True)
        UpdateMenuItem("miOpenUnderlying", fbDesignAllowed, True)
        UpdateMenuItem("miNew", fbDesignAllowed, True)
        UpdateMenuItem("miEmailRecipient", fbAllowESend, True)
        UpdateMenuItem("miWarehouseBldSet", fbAllowWhsBldSet, True)
        UpdateMenuItem("miWarehouseBldDefin", fbAllowWhsBldDef, True)
    End Sub

    Public Sub SetcboLibrary(ByRef LibraryName As String)
        Dim tmpnode As TreeNode

        'set the image to unselected
        lvwObjects.Items.Clear()
        ' Only second-level nodes, the libraries under each system, are reset. icoopenfolder goes
        ' back to icoclosedfolder, and the selected image is kept the same.
        For Each tmpnode In tvwAS400.Nodes
            ' Only the child nodes of each top-level system node are visited, so deeper nodes keep
            ' their icons.
            For Each MyLib As TreeNode In tmpnode.Nodes
                If MyLib.ImageIndex = imgIcons.icoopenfolder Then
                    MyLib.ImageIndex = imgIcons.icoclosedfolder
                End If
                MyLib.SelectedImageIndex = MyLib.ImageIndex
            Next MyLib
        Next
        ' Changing the library clears the object list first, so no items from the old library
        ' remain.
        cboLibrary.Text = LibraryName
    End Sub

    Public Sub showAbout()
        Dim tmpConnection As SEQUELconnection = Nothing
        ' A connection is made only when the system node shows icoas400enabled. Otherwise About
        ' receives Nothing.
        If Not SystemNode Is Nothing Then
            If SystemNode.ImageIndex = imgIcons.icoas400enabled Then
                tmpConnection = ConnectTo400(SystemNode.Text)
            Else
                tmpConnection = Nothing
            End If
        End If
        showAboutVP(tmpConnection, "")
    End Sub


    ''' <summary>
    ''' Does nothing when CheckActiveConnection leaves no active connection. Non-application objects
    ''' open a modal frmObjAtr, and showtabs chooses its tabs: 4 for both report types, 2 for both
    ''' table types, 0 for Unknown and 1 for anything else.
    ''' </summary>
    Public Sub showAttributes(ByRef tmpObject As SEQUELobject)
        Dim MyAtr As frmObjAtr

        CheckActiveConnection()
        If ActiveConnection Is Nothing Then Exit Sub
        ' Applications use the shared cSQLapp property view, which is created on first use
        ' and then reused.
        If tmpObject.ObjectType = SEQUELobject.ObjectTypeEnum.Application Then
            If objSQLapp Is Nothing Then
                objSQLapp = New cSQLapp
            End If
            objSQLapp.ShowSQLappProperties(ActiveConnection, tmpObject)
        Else
            CursorWait()
            MyAtr = New frmObjAtr
            MyAtr.atrViewObj = tmpObject
            With MyAtr
                .mbExplorerAttributes = True
                Select Case tmpObject.ObjectType
                    Case SEQUELobject.ObjectTypeEnum.Unknown
                        .showtabs = 0
                    Case SEQUELobject.ObjectTypeEnum.HostReport, SEQUELobject.ObjectTypeEnum.ClientReport
                        .showtabs = 4
                    Case SEQUELobject.ObjectTypeEnum.ClientTable, SEQUELobject.ObjectTypeEnum.Table
                        .showtabs = 2
                    Case SEQUELobject.ObjectTypeEnum.Unknown
                        .showtabs = 0
                    Case Else
                        .showtabs = 1
                End Select
            End With

            MyAtr.ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            MyAtr.Dispose()
        End If
    End Sub

    Public Sub ShowDefaults()
        ' The dialog is refused while libraries are still being retrieved, and the status bar
        ' explains why.
        If GettingLibraries Then
            UpdateStatus("ViewPoint can't show the defaults until all libraries are retrieved.")
            Exit Sub
        End If
        CheckActiveConnection()
        If Not ActiveConnection Is Nothing Then
            'this form can handle any error message boxes
            frmDefault.dftConnection = ActiveConnection
            ' The defaults dialog is modal and owned by the COM form window, and it receives the
            ' active connection before it opens.
            frmDefault.ShowDialog(ActiveConnections.COMFormWindow)
            'call ResetMDIChildZOrder so that the child wnd order is OK
            If ActiveConnections.COMFormHwnd Then
                ' WM_NCACTIVATE with a non-zero wParam tells the owner window to draw its caption
                ' as active again. It is sent only when the handle is non-zero.
                Call SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
            End If
        End If
    End Sub

    Public Sub ShowSmallFontMessage()
        Dim Msg As String
        Msg = "You cannot design Views because your system does not have Small Fonts or "
        Msg = Msg & "the Small Fonts are installed incorrectly."
        ' The message goes through safeMsgBox and is tagged as an error message.
        safeMsgBox(Msg, MsgBoxStyle.Question, "Missing Small Fonts", Nothing, Nothing, Enum_msgType.ErrorMsg)
    End Sub

    ''' <summary>
    ''' Both DLLs must exist for the map option to show. The relative names are resolved against the
    ''' process's current directory.
    ''' </summary>
    Private Sub CheckMapTemplate()
        ' if located in active install dir
        If My.Computer.FileSystem.FileExists("SEQUEL.Design.Map.dll") AndAlso
            My.Computer.FileSystem.FileExists("SEQUEL.Design.Map.Wizard.dll") Then
            _showMapOption = True
        Else
            _showMapOption = False
        End If
    End Sub
End Class
