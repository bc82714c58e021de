' Handles object selection, design-menu state and form-level events for the explorer form. Objects
' for the library being listed arrive one at a time through the connection's GotAS400object event.
' The event may be raised off the UI thread, so it is passed through Invoke to
' InnerGotAS400Object, which adds a row for each object until an empty name marks the end of the
' list. Before an object is acted on, the validation functions require a selected object in
' repository mode, or a library and object name in host mode. On success in repository mode they
' also switch the current system, ActiveConnection, cboLibrary and the _SelObj fields. Load and
' close read and save the display settings, and a tab change clears the selection in every list
' view.
Imports System.Drawing.Printing
Imports System.Threading
Imports SEQUEL.Data
Imports SEQUEL.TemplateWizard

Partial Friend Class frmExplorer
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The last argument to UpdateMenuItem is True for the template items only for the four SQL
    ''' view subtypes, and the map template also follows _showMapOption. The six design items then
    ''' take their first argument from local flags, which are forced False when design is not
    ''' allowed.
    ''' </summary>
    Private Sub updateFileDesignMenus(ByVal ObjectType As String)
        'now enable the appropriate menus
        Dim allowTable As Boolean = fbAllowTBL
        Dim allowClientReports As Boolean = fbAllowClientRW
        Dim allowReports As Boolean = fbAllowRW
        Dim allowScript As Boolean = fbAllowScript
        Dim allowClientTable As Boolean = True
        Dim allowDashboard As Boolean = True

        If fbDesignAllowed Then
            ' Both view branches do the same thing. Any other subtype, including an empty string,
            ' passes False to both template items.
            Select Case ObjectType
                Case "SQLVIEW", "SQLVIEWP"
                    UpdateMenuItem("miUseTemplate", True, True)
                    UpdateMenuItem("miUseMapTemplate", True, _showMapOption)
                Case "SQLVIEWM", "SQLVIEWMP"
                    UpdateMenuItem("miUseTemplate", True, True)
                    UpdateMenuItem("miUseMapTemplate", True, _showMapOption)
                Case Else
                    UpdateMenuItem("miUseTemplate", True, False)
                    UpdateMenuItem("miUseMapTemplate", True, False)
            End Select
        Else
            UpdateMenuItem("miUseTemplate", True, False)
            UpdateMenuItem("miUseMapTemplate", True, False)
        End If

        If fbDesignAllowed Then
            UpdateMenuItem("MISEQUELVIEW", True, True) 'for all types
        Else
            UpdateMenuItem("MISEQUELVIEW", False, True) 'for all types
            allowTable = False
            allowClientReports = False
            allowReports = False
            allowScript = False
            allowClientTable = False
            allowDashboard = False
        End If

        ' These calls come after the overrides above, so they always see the forced values when
        ' design is off.
        UpdateMenuItem("MISEQUELDASH", allowDashboard, True)
        UpdateMenuItem("MISEQUELTABLE", allowTable, True)
        UpdateMenuItem("MISEQUELCLIENTTABLE", allowClientTable, True)
        UpdateMenuItem("MISEQUELREPORT", allowReports, True)
        UpdateMenuItem("MISEQUELCLIENTREPORT", allowClientReports, True)
        UpdateMenuItem("MISEQUELSCRIPT", allowScript, True)

    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so a caller on a worker thread waits until the label has been set.
    ''' </summary>
    Public Sub UpdateStatus(ByVal StatusText As String)
        'since the connections class doesn't guarantee what thread the status is returned on, 
        'we have to do a delegate call if we are not on the UI thread
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateStatusDelegate(AddressOf InnerUpdateStatus), StatusText)
        Else
            InnerUpdateStatus(StatusText)
        End If
    End Sub

    Private Sub InnerUpdateStatus(ByVal StatusText As String)
        StatusLabel1.Text = StatusText
    End Sub

    ''' <summary>
    ''' Tab 0 reads lvwObjectsRepo and tab 1 reads lvwRecentRepo. Only names ending in one of the
    ''' listed extensions are accepted. The result is False when nothing is selected, when another
    ''' tab is active, when the extension is not listed, when lib comes back Nothing, or when the
    ''' credential prompt is declined.
    ''' </summary>
    Private Function ValidateObjectSelectionRepository() As Boolean
        If Me.tabExplorer.SelectedIndex = 0 Then
            If Me.lvwObjectsRepo.SelectedItems.Count > 0 Then
                ' The name is lowercased, so the extension match ignores case, and the lowercased
                ' name is what GetGalrinorInfo receives.
                Dim SelectedObject As String = lvwObjectsRepo.SelectedItems(0).Text.ToLower
                Select Case True
                    Case SelectedObject.EndsWith(".galrinor"), SelectedObject.EndsWith(".vptview"), SelectedObject.EndsWith(".vptscript"), SelectedObject.EndsWith(".vptscriptv"), SelectedObject.EndsWith(".vptdash"), _
                            SelectedObject.EndsWith(".vptchart"), SelectedObject.EndsWith(".vptreport"), SelectedObject.EndsWith(".vptreporth"), SelectedObject.EndsWith(".vpttableh"), SelectedObject.EndsWith(".vpttablec"), SelectedObject.EndsWith(".vptapp")
                        ' On this tab the list view's own Tag is passed with the name, whereas the
                        ' recent tab passes the selected item's Tag. A Nothing lib fails the check
                        ' before any state has been changed.
                        Dim galrinorInfo As GalrinorFileStruct = CurrentRepository.GetGalrinorInfo(lvwObjectsRepo.Tag, SelectedObject)
                        If galrinorInfo.lib Is Nothing Then
                            Return False
                        Else
                            ' The system, connection, library combo and selection fields are all
                            ' switched before the credential check. If the prompt is then
                            ' declined, they stay switched even though False is returned.
                            setCurrentSystem(galrinorInfo.system, False)
                            ActiveConnection = ConnectTo400(galrinorInfo.system)
                            SetcboLibrary(galrinorInfo.lib)

                            txtView.Text = galrinorInfo.obj
                            _SelObjName = galrinorInfo.obj
                            _SelObjRepoFileName = galrinorInfo.RepositoryFileName
                            _SelObjRepoFilePath = galrinorInfo.RepositoryFilePath
                            _SelObjRepoName = galrinorInfo.RepositoryName

                            ' A credential prompt is shown when the data source asks for one or is
                            ' flagged isJde. If PromptForDsCreds returns False, the whole
                            ' validation fails.
                            If galrinorInfo.datasourceinfo.prompt Or galrinorInfo.datasourceinfo.isJde Then
                                If Not CurrentRepository.PromptForDsCreds(galrinorInfo.datasourceinfo, Nothing) Then
                                    galrinorInfo = Nothing
                                    Return False
                                End If
                            End If
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End If
        ElseIf Me.tabExplorer.SelectedIndex = 1 Then
            If Me.lvwRecentRepo.SelectedItems.Count > 0 Then
                Dim SelectedObject As String = lvwRecentRepo.SelectedItems(0).Text.ToLower
                Select Case True
                    Case SelectedObject.EndsWith(".galrinor"), SelectedObject.EndsWith(".vptview"), SelectedObject.EndsWith(".vptscript"), SelectedObject.EndsWith(".vptscriptv"), SelectedObject.EndsWith(".vptdash"), _
                            SelectedObject.EndsWith(".vptchart"), SelectedObject.EndsWith(".vptreport"), SelectedObject.EndsWith(".vptreporth"), SelectedObject.EndsWith(".vpttableh"), SelectedObject.EndsWith(".vpttablec"), SelectedObject.EndsWith(".vptapp")
                        ' Here the location comes from the selected item's Tag, because rows in
                        ' the recent list may come from different places.
                        Dim galrinorInfo As GalrinorFileStruct = CurrentRepository.GetGalrinorInfo(lvwRecentRepo.SelectedItems(0).Tag, SelectedObject)
                        If galrinorInfo.lib Is Nothing Then
                            Return False
                        Else
                            setCurrentSystem(galrinorInfo.system, False)
                            ActiveConnection = ConnectTo400(galrinorInfo.system)
                            SetcboLibrary(galrinorInfo.lib)

                            txtView.Text = galrinorInfo.obj
                            _SelObjName = galrinorInfo.obj
                            _SelObjRepoFileName = galrinorInfo.RepositoryFileName
                            _SelObjRepoFilePath = galrinorInfo.RepositoryFilePath
                            _SelObjRepoName = galrinorInfo.RepositoryName
                            If galrinorInfo.datasourceinfo.prompt Or galrinorInfo.datasourceinfo.isJde Then
                                If Not CurrentRepository.PromptForDsCreds(galrinorInfo.datasourceinfo, Nothing) Then
                                    galrinorInfo = Nothing
                                    Return False
                                End If
                            End If
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End If

        End If
        ' Reached on tabs 2 and 3, or when the list for the current tab has no selection.
        Return False
    End Function

    ''' <summary>
    ''' Checks the library first, then _SelObjName. An empty value or one containing "*" is
    ''' rejected: a status message is shown, the field is focused and the cursor is reset. The
    ''' success path returns without calling CursorReset, so the wait cursor set here stays in
    ''' place.
    ''' </summary>
    Private Function ValidateObjectSelectionHost() As Boolean
        Dim [Lib] As String
        Dim Msg As String = "You must first select an object in the object list pane of the explorer window or enter a valid Object and Library name above."

        CursorWait()

        ' The value assigned to the function name is the result. It starts True, and each
        ' rejection sets it False before Exit Function.
        ValidateObjectSelectionHost = True

        [Lib] = cboLibrary.Text

        ' A wildcard entry such as "QGPL*" or an empty combo fails. Because the library is checked
        ' first, a bad library takes focus before a bad object name.
        If Len([Lib]) = 0 Or [Lib].Contains("*") Then
            safeMsgBox(Msg, MsgBoxStyle.OkOnly, "ViewPoint", Nothing, Nothing, Enum_msgType.StatusMsg)
            cboLibrary.Focus()
            ValidateObjectSelectionHost = False
            CursorReset(True)
            Exit Function
        End If


        If Len(_SelObjName) = 0 Or _SelObjName.Contains("*") Then
            safeMsgBox(Msg, MsgBoxStyle.OkOnly, "ViewPoint", Nothing, Nothing, Enum_msgType.StatusMsg)
            txtView.Focus()
            ValidateObjectSelectionHost = False
            CursorReset(True)
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Repository mode validates against the repository list views; every other mode uses the host
    ''' library and object name.
    ''' </summary>
    Public Function ValidateObjectSelection() As Boolean
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            Return ValidateObjectSelectionRepository()
        Else
            Return ValidateObjectSelectionHost()
        End If
    End Function

    Public Sub ViewJobLog()

        If ActiveConnection Is Nothing Then
            safeMsgBox("No systems activated.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        ' Opens the full job log for the system of the active connection; the check above stops
        ' the call when no connection exists.
        frmJobLog.ShowJoblog(ActiveConnection.SystemName, "", Enum_LogType.FullLog, False, Me, "", False)

    End Sub

    ''' <summary>
    ''' Only events whose EventTarget equals MyHandle plus the index of LibraryNode are handled, or
    ''' MyHandle plus 0 when no node is set. For example, with MyHandle 5000 and node index 3, only
    ''' target 5003 reaches the list, and events for other targets are dropped.
    ''' </summary>
    Public Sub ActiveConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles ActiveConnection.GotAS400object
        Dim lvwSender As Integer = 0
        If Me.LibraryNode IsNot Nothing Then
            lvwSender = Me.LibraryNode.Index
        End If

        If EventTarget = MyHandle + lvwSender Then


            'since the connections class doesn't guarantee what thread the status is returned on, 
            'we have to do a delegate call if we are not on the UI thread
            If Me.InvokeRequired Then
                ' Invoke blocks until the row is added, so objects are added in the order the
                ' connection raises them.
                Me.Invoke(New GotAS400ObjectDelegate(AddressOf InnerGotAS400Object), library, objectName, ObjectType, ObjectSubtype, ObjectText, EventTarget)
            Else
                InnerGotAS400Object(library, objectName, ObjectType, ObjectSubtype, ObjectText, EventTarget)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one object of the library being listed to lvwObjects, with its subtype, text and blank
    ''' extended columns. The empty name that ends the list clears the loading state and fills the
    ''' extended object information the shown columns need.
    ''' </summary>
    Private Sub InnerGotAS400Object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)
        If objectName <> "" Then
            Dim item As ListViewItem = lvwObjects.Items.Add(objectName)
            ' A subtype and its P-suffixed form share one icon. Any subtype not listed, such as a
            ' plain view, gets the view icon.
            Select Case ObjectSubtype
                Case "SQLTBLV", "SQLTBLVP"
                    item.ImageIndex = imgIcons.icosequeltable
                Case "SQLTBLC", "SQLTBLCP"
                    item.ImageIndex = imgIcons.icosequelpctable
                Case "SQLRPT", "SQLRPTP"
                    item.ImageIndex = imgIcons.icosequelreport
                Case "SQLRPTC"
                    item.ImageIndex = imgIcons.icosequelpcreport
                Case "SQLSCRIPT", "SQLSCRIPTP"
                    item.ImageIndex = imgIcons.icosequelscript
                Case "SQLSCRV", "SQLSCRVP"
                    item.ImageIndex = imgIcons.icosequelscriptview
                Case "SQLAPP"
                    item.ImageIndex = imgIcons.icoSEQUELapp
                Case "SQLDASH"
                    item.ImageIndex = imgIcons.icosequeldashboard
                Case Else
                    item.ImageIndex = imgIcons.icosequelview
            End Select
            ' Row layout: the name is column 0, the subtype column 1 and the text column 2, then
            ' columns 3 to 17 are 15 blank placeholders. That makes 18 columns, which the extended
            ' information filled later can write into.
            item.SubItems.Add(ObjectSubtype)
            item.SubItems.Add(ObjectText)
            For j As Integer = 3 To 17
                item.SubItems.Add(" ")
            Next j
        Else
            ' The end-of-list marker resets GettingObjectsFlag and hides the loading message
            ' before the extended information is requested, and the cursor is reset last.
            GettingObjectsFlag = False
            txtExplorerMessage.Visible = False
            UpdateStatus("Ready...")
            CheckExtendedObjectInfo()
            CursorReset(False)
        End If
    End Sub

    ''' <summary>
    ''' The arrays are read from index 1 to ObjectCount, so element 0 is never used, and an
    ''' ObjectCount of 0 adds nothing. Each row gets only a type or subtype column and a text
    ''' column.
    ''' </summary>
    Private Sub Connector_GotAS400objects(ByRef Index As Short, ByRef library As String, ByRef ObjectNames() As String, ByRef ObjectTypes() As String, ByRef ObjectSubtypes() As String, ByRef ObjectTexts() As String, ByRef ObjectCount As Short)

        Dim idx As Short
        Dim Object_Renamed As System.Windows.Forms.ListViewItem

        For idx = 1 To ObjectCount
            Object_Renamed = Me.lvwObjects.Items.Add(ObjectNames(idx))
            ' A *FILE object keeps the default image and shows its type, while any other type gets
            ' the view icon and shows its subtype.
            If ObjectTypes(idx) = "*FILE" Then
                Object_Renamed.SubItems.Add("*FILE")
            Else
                Object_Renamed.ImageIndex = imgIcons.icosequelview
                Object_Renamed.SubItems.Add(ObjectSubtypes(idx))
            End If
            Object_Renamed.SubItems.Add(ObjectTexts(idx))
        Next idx
        ' When the list ends with exactly one item and that item has focus, its selection is
        ' cleared.
        If lvwObjects.Items.Count = 1 AndAlso lvwObjects.FocusedItem IsNot Nothing Then lvwObjects.FocusedItem.Selected = False
    End Sub

    Private Sub frmExplorer_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Static, so the check for configured systems runs only on the first activation of this
        ' form instance.
        Static activatedOnce As Boolean

        ' While a wizard is showing, the form is pushed behind other windows and the rest of the
        ' handler is skipped, so the splash timer is not enabled and CancelledOpen is not reset.
        If showingWizard Then
            Me.SendToBack()
            Exit Sub
        End If

        tmrSplash.Enabled = True

        DebugPrint("frmExplorer_Activated")

        ' Reset on every activation; FormClosing sets it when the user closes the form.
        CancelledOpen = False

        If Not activatedOnce Then

            activatedOnce = True

            ' With no systems configured, the form shows the error and closes itself. That close
            ' goes through FormClosing like any other.
            If existingSystems.Count = 0 Then
                Me.BringToFront()
                safeMsgBox("There are no systems configured!", MsgBoxStyle.Critical, "No systems found", Nothing, Nothing, Enum_msgType.ErrorMsg)
                Me.Close()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub frmExplorer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            miDefaults.Visible = False
        End If

        DebugPrint("frmExplorer_Load")

        ' Reading Handle here stores the window handle as an integer; the GotAS400object filter
        ' adds the library node index to MyHandle.
        _myHandle = Me.Handle.ToInt32
        LoadFormDisplaySettings(Me)
        LoadExistingObjectPropertySettings()
        LoadRecentObjectPropertySettings()
        fbDesignAllowed = True

        Me.isLoaded = True

        ' The relative file name is resolved against the current working directory, so the Admin
        ' menu depends on where the process was started.
        If My.Computer.FileSystem.FileExists("SEQUEL_Admin.exe") Then
            UpdateMenuItem("miAdmin", True, True)
            DebugPrint("frmExplorer_Load: enable miAdmin")
        Else
            UpdateMenuItem("miAdmin", False, False)
            DebugPrint("frmExplorer_Load: disable miAdmin")
        End If

        'fix for ispf wizards disappearing randomly
        UpdateMenuItem("miSEQUELReport", True, True)
        UpdateMenuItem("miSEQUELTable", True, True)
        UpdateMenuItem("miSEQUELScript", True, True)

        ShowProcessing(False, 0, 0)

        UpdateMenuItem("miSEQUELapp", True, True)

        ' Alt+Enter opens properties. Setting TopMost on and then off raises the form above other
        ' windows without leaving it always on top.
        miProperties.ShortcutKeys = Keys.Enter Or Keys.Alt
        Me.TopMost = True
        Me.TopMost = False
        If System.Diagnostics.Debugger.IsAttached Then miDebug.Visible = True
    End Sub

    Private Sub frmExplorer_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The cancel flag is copied at the start and written back only at the end, so the splash
        ' close, the filter save and the logging still run when NoCloseFlag cancels the close.
        Dim cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If Me.NoCloseFlag Then
            DebugPrint("frmExplorer_FormClose: cancel because NoCloseFlag = True")
            cancel = True
        End If

        Try
            ' Closing the splash may fail, for example if it is already gone, so errors are
            ' ignored.
            frmSplash.Close()
        Catch ex As Exception
        End Try

        If Me.Tag = "ViewPoint Explorer" Then
            'explorer terminated by main form
            If ActiveConnection IsNot Nothing Then SaveLastObjectFilter(ActiveConnection.SystemName, CStr(Me.cboType.SelectedIndex))
        Else
            'explorer terminated by user
            If UnloadMode <> System.Windows.Forms.CloseReason.WindowsShutDown Then CancelledOpen = True
        End If


        Dim s As String

        ' Lists the names of all open forms in the debug output; any error is only logged.
        Try
            s = "frmExplorer_FormClosing open forms: " & My.Application.OpenForms.Count
            DebugPrint(s)

            Dim f As Form
            For Each f In My.Application.OpenForms
                s = "    " & f.Name
                DebugPrint(s)
            Next
        Catch ex As Exception
            s = "frmExplorer_FormClosing error: " & ex.Message
            DebugPrint(s)
        End Try

        eventArgs.Cancel = cancel
    End Sub

    Private Sub frmExplorer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim s As String

        s = "frmExplorer_FormClosed start"
        DebugPrint(s)

        ' The handlers are removed so that later connection events do not reach this closed form.
        ' Each try block is separate, so a failure here does not stop the settings from being
        ' saved.
        Try
            If Me.ActiveConnection IsNot Nothing Then
                RemoveHandler Me.ActiveConnection.GotLibrary, AddressOf Me.ActiveConnection_GotLibrary
                RemoveHandler Me.ActiveConnection.GotAS400object, AddressOf Me.ActiveConnection_GotAS400object
            End If
        Catch ex As Exception
            s = String.Format("frmExplorer_FormClosed error 1: {0}", ex.Message)
            DebugPrint(s)
        End Try

        Try
            ' The display settings, existing-object settings and recent-object settings are saved
            ' in that order, mirroring the loads in frmExplorer_Load. An error in one skips the
            ' saves after it.
            SaveFormDisplaySettings(Me, RestoreMaximized)
            SaveExistingObjectPropertySettings()
            SaveRecentObjectPropertySettings()
        Catch ex As Exception
            s = String.Format("frmExplorer_FormClosed error 2: {0}", ex.Message)

            DebugPrint(s)
        End Try

        Me.LastLibraryName = Nothing
        CursorReset(False)
        Me.isLoaded = False


        s = "frmExplorer_FormClosed end"
        DebugPrint(s)

    End Sub

    Private Sub lvwNew_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwNew.DoubleClick

        ' Actions are chosen by the exact item text, so an item whose caption does not match any
        ' case does nothing. LastBand is cleared for every new designer except the SEQUEL View and
        ' the two warehouse entries.
        If lvwNew.FocusedItem IsNot Nothing Then
            Select Case lvwNew.FocusedItem.Text
                Case "SEQUEL View"
                    newSEQUELview(False)
                Case "SEQUEL Report"
                    LastBand = Nothing
                    newSEQUELreport()
                Case "SEQUEL Client Report"
                    LastBand = Nothing
                    newSEQUELclientreport()
                Case "SEQUEL Table"
                    LastBand = Nothing
                    newSEQUELtable()
                Case "SEQUEL Client Table"
                    LastBand = Nothing
                    newSEQUELclientTable()
                Case "SEQUEL Script"
                    LastBand = Nothing
                    newSEQUELscript(False)
                Case "SEQUEL Dashboard"
                    LastBand = Nothing
                    NewSEQUELdashboard()
                Case "SEQUEL Application"
                    LastBand = Nothing
                    NewSEQUELapp()
                Case "SEQUEL Script View"
                    LastBand = Nothing
                    newSEQUELscript(True)
                Case "Warehouse Builder Definition"
                    RunWarehouseBuilderWizardProgram()
                Case "Warehouse Builder Set"
                    RunScriptSetProgram(Nothing)
            End Select
        End If

    End Sub


    Private Sub lvwObjects_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lvwObjects.ColumnReordered
        Try
            ' checkHiddenColumns runs on a new thread, so this handler returns at once; any error
            ' starting the thread is logged.
            Dim colCheckThread As New System.Threading.Thread(AddressOf checkHiddenColumns)
            colCheckThread.Start()
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer: error in lvwObjects_ColumnReordered: {0}", ex.Message))
        End Try

    End Sub


    Private Sub lvwObjects_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwObjects.DoubleClick
        Try
            ' Does nothing unless an item has focus. Any error from opening the object is logged,
            ' not shown.
            If lvwObjects.FocusedItem IsNot Nothing Then
                ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer: error in lvwObjects_DoubleClick: {0}", ex.Message))
        End Try
    End Sub


    Private Sub lvwRecent_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles lvwRecent.ColumnClick
        ' Each header click builds a new sorter for the clicked column, and the header icon is
        ' then redrawn to match it.
        lvwRecent.ListViewItemSorter = New listViewSorter(lvwRecent, eventArgs.Column, 0)
        showHeaderIcon(lvwRecent, ImageList1)
    End Sub

    Private Sub lvwRecent_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lvwRecent.ColumnReordered
        Dim colCheckThread As New System.Threading.Thread(AddressOf checkHiddenColumns)
        colCheckThread.Start()
    End Sub


    Private Sub lvwRecent_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvwRecent.ColumnWidthChanged
        ' Setting Width inside this handler raises the event again, and the static flag stops that
        ' nested call. Hidden columns are pinned to width 0 and visible ones to at least 4; for
        ' example, dragging a visible column to 2 sets it back to 4. Columns without a
        ' ListViewColumnTag are left alone.
        Static resizing As Boolean

        If Not resizing Then
            resizing = True

            Dim colTag As ListViewColumnTag = Nothing

            colTag = TryCast(lvwRecent.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
            If colTag IsNot Nothing Then
                If Not colTag.Visible Then
                    lvwRecent.Columns.Item(e.ColumnIndex).Width = 0
                ElseIf lvwRecent.Columns.Item(e.ColumnIndex).Width < 4 Then
                    lvwRecent.Columns.Item(e.ColumnIndex).Width = 4
                End If
                ColumnResizeRecent()
            End If
            resizing = False
        End If

    End Sub


    Private Sub lvwRecent_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvwRecent.ColumnWidthChanging

        Dim colTag As ListViewColumnTag = Nothing

        colTag = TryCast(lvwRecent.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
        If colTag IsNot Nothing Then
            ' Cancelling here stops the user from dragging a hidden column open; the Changed
            ' handler above holds it at 0 if its width changes anyway.
            If Not colTag.Visible Then e.Cancel = True
        End If
    End Sub



    Private Sub lvwRecent_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwRecent.DoubleClick
        ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
    End Sub

    Private Sub lvwRecent_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvwRecent.ItemDrag

        ' The 144 spaces are replaced at once by the temp folder path, which is the folder
        ' CreateGALRINOR is given.
        Dim tempFile As String = Space(144)
        Dim sType As String
        Dim ext As String
        Dim FileNames(0) As String

        _SelObjName = lvwRecent.SelectedItems(0).SubItems(0).Text
        sType = lvwRecent.SelectedItems(0).SubItems(1).Text
        tempFile = My.Computer.FileSystem.SpecialDirectories.Temp

        Try
            ' The file is built from the selected system and the library in cboLibrary. The name
            ' and type come from the first two columns of the selected row, and ext, as left by
            ' the call, is appended to the name to form the dropped path.
            If ActiveConnections.CreateGALRINOR(tempFile, existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, sType, ext, Nothing) Then
                tempFile = My.Computer.FileSystem.CombinePath(tempFile, _SelObjName & ext)
                FileNames(0) = tempFile
            End If

            Dim dataObject As New System.Windows.Forms.DataObject(DataFormats.FileDrop, FileNames)
            ' DoDragDrop blocks until the drop ends, so the temporary file exists for the whole
            ' drag and is deleted afterward. Any error, including one from the delete, is
            ' swallowed.
            lvwObjects.DoDragDrop(dataObject, DragDropEffects.Copy)
            My.Computer.FileSystem.DeleteFile(FileNames(0))
        Catch
        End Try

    End Sub

    Private Sub lvwRecent_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwRecent.ItemSelectionChanged
        If Me.lvwRecent.SelectedItems.Count > 0 Then
            ' The toolbar follows the selection: enabled when any row is selected, disabled when
            ' none is.
            EnableToolbarOptions()
        Else
            DisableToolbarOptions()
        End If
    End Sub

    Private Sub lvwRecent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwRecent.KeyDown
        Try
            Select Case e.KeyCode
                ' Delete removes the selected objects, while F2 is matched but has no action.
                Case Keys.Delete
                    DeleteSelectedObjects()
                Case Keys.F2
            End Select
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer: error in lvwObjects_KeyDown: {0}", ex.Message))
        End Try
    End Sub

    Private Sub lvwRecent_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwRecent.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The popup opens only when the right-click lands on a row, not on empty space.
            If lvwRecent.HitTest(e.Location).Item IsNot Nothing Then
                cmsObjectPopup.Show(lvwRecent, e.Location)
            End If
        End If
    End Sub

    Private Sub lvwRecent_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lvwRecent.MouseDown
        Dim selectedItem As System.Windows.Forms.ListViewItem

        If lvwRecent.SelectedItems.Count > 0 Then
            selectedItem = lvwRecent.SelectedItems(0)

            ' The library is read from column index 4, so rows in the recent list must carry at
            ' least five columns.
            cboLibrary.Text = selectedItem.SubItems(4).Text
            _SelObjName = selectedItem.Text
            UpdateFileMenu("")

        End If

    End Sub

    Private Sub lvwRecent_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lvwRecent.MouseMove
        ' The list takes focus under the mouse only while this form is the active window and no
        ' object name is being edited.
        If GetActiveWindow() = MyHandle Then
            If EditingObjectName = False Then
                lvwRecent.Focus()
            End If
        End If
    End Sub

    Private Sub tabExplorer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabExplorer.SelectedIndexChanged
        ' LastTab holds the tab being left. The library text is saved whenever that tab is the
        ' host tab (0) and restored when returning to it, so a library chosen on the recent tab
        ' does not stay on the host tab.
        Static LastTab As Short = 0
        Static lastLib As String

        If LastTab = 0 Then lastLib = cboLibrary.Text

        ' The selection in every list is cleared on each change, so a stale selection from another
        ' tab cannot be validated or opened.
        lvwObjects.SelectedItems.Clear()
        lvwObjectsRepo.SelectedItems.Clear()
        lvwRecent.SelectedItems.Clear()
        lvwRecentRepo.SelectedItems.Clear()
        lvwNew.SelectedItems.Clear()

        If Me.tabExplorer.SelectedIndex <> LastTab Then
            Select Case Me.tabExplorer.SelectedIndex

                Case 0 'Host Explorer
                    cboLibrary.Text = lastLib

                Case 1 'RecentFiles

                    If CurrentRepository IsNot Nothing Then
                        ' The recent-files repository combo is pointed at the current repository
                        ' by exact name before the list is reloaded.
                        Me.cboRecentRepository.SelectedIndex = Me.cboRecentRepository.FindStringExact(CurrentRepository.name)
                    End If
                    LoadRecent()
                    lvwRecent.Focus()

                Case 2 'New

                    ' The second item in the New list gets focus, so the list needs at least two
                    ' items.
                    lvwNew.FocusedItem = lvwNew.Items(1)
                    lvwNew.Focus()

                Case 3 'Repository Explorer
                    RepositoryTabSelected()
            End Select
        End If
        LastTab = tabExplorer.SelectedIndex
    End Sub

End Class
