' Connects a dashboard controller to the SEQUEL connection by handling the events it raises. It
' browses for objects and dashboards either in host libraries or in the repository, depending on
' the connection mode. It also displays and embeds objects, saves dashboards to the host or the
' repository, keeps workspace defaults in the registry, and forwards chart, grid and property
' requests to embedded forms chosen by form name. The handlers share the connection, the
' controller and two fields. GlobalVariablesObject is filled only by the prompt handler, and the
' reprompt and global-variable paths rely on that having run first. _usedWebPreview tells the
' closing handler to delete the web preview's temporary user space.
Imports SEQUEL.Dashboard
Imports System.Text.RegularExpressions
Imports SEQUEL.Data
Imports System.IO
Imports Microsoft.Win32
Imports SEQUEL.Common.Utilities

''' <summary>
''' Receives the controller's events through WithEvents. The connection passed to the constructor is
''' used by every handler until the dashboard closes.
''' </summary>
Public Class SequelDashboard
    Private _sequelConnection As SEQUELconnection
    Private WithEvents _dashboardController As DashboardController
    ''' <summary>
    ''' Set only after a web preview object has been created, so CleanupWebPreview deletes the
    ''' temporary user space only when one was made.
    ''' </summary>
    Private _usedWebPreview As Boolean = False
    ''' <summary>
    ''' Assigned only by the SequelObjectShowPrompt handler. The fallback branch of
    ''' SetGlobalVariables and the reprompt handler read it, so both need that prompt to have run
    ''' first.
    ''' </summary>
    Private GlobalVariablesObject As SEQUELobject

    Public Sub New(ByVal sequelConnection As SEQUELconnection)
        _sequelConnection = sequelConnection
        ' The controller is told whether the connection runs in repository mode and which systems
        ' are configured, and its browse and save events depend on that mode.
        _dashboardController = New DashboardController(sequelConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository, _sequelConnection.SEQUELconnections.ConfiguredSystems)
    End Sub

    Public Sub NewDashboard()
        ' A new empty dashboard always opens in design mode, on the connection's current system.
        _dashboardController.NewDashboard(_sequelConnection.SystemName, True)
    End Sub

    Public Sub OpenDashboardPcFile(PcFile As String, DesignMode As Boolean)
        _dashboardController.NewDashboard(_sequelConnection.SystemName, DesignMode)
        ' Passes empty strings for library, name, text and repository fields, so the loaded
        ' dashboard has no host or repository identity and is not added to the recent list.
        _dashboardController.LoadDashboard(PcFile, "", "", "", "", "", "")
    End Sub

    Public Sub OpenDashboardSequelObject(ByVal tmpObject As SEQUELobject, Optional designMode As Boolean = False)
        Dim tmpFile As String

        ' A GUID gives each temporary definition file a unique name in the temp folder, so opening
        ' two dashboards cannot overwrite each other's file.
        tmpFile = Path.GetTempPath & Guid.NewGuid.ToString & ".galrinor"
        tmpObject.LoadVPTdef(tmpFile)
        _dashboardController.NewDashboard(_sequelConnection.SystemName, designMode)
        ' If loading fails, the dashboard just created is closed, and the method returns before
        ' the recent-list entry and the temp file delete.
        If Not _dashboardController.LoadDashboard(tmpFile, tmpObject.ObjectLibrary, tmpObject.ObjectName, tmpObject.ObjectText, tmpObject.RepositoryName, tmpObject.RepositoryFileName, tmpObject.RepositoryFilePath) Then
            _dashboardController.CloseDashboard()
            Exit Sub
        End If
        ' The object goes into the recent list only after a successful load.
        SaveRecent(tmpObject, 0, True)
        ' A failure to delete the temporary file is ignored, because the dashboard has already
        ' loaded from it.
        Try
            File.Delete(tmpFile)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the dialog by connection mode. The host browse never touches RepositoryFilePath or
    ''' RepositoryFileName, so those keep whatever value the controller passed in.
    ''' </summary>
    Private Sub _dashboardController_BrowseForSequelObjectEvent(ByRef ObjectSystem As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef RepositoryFilePath As String, ByRef RepositoryFileName As String, Optional IncludeScripts As Boolean = False) Handles _dashboardController.BrowseForSequelObjectEvent
        If _sequelConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository Then
            BrowseForSequelObjectRepository(ObjectSystem, ObjectLibrary, ObjectName, RepositoryFilePath, RepositoryFileName, IncludeScripts)
        Else
            BrowseForSequelObjectHost(ObjectSystem, ObjectLibrary, ObjectName, IncludeScripts)
        End If
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, including one raised by a cancelled dialog when CancelError is
    ''' set. In that case the ByRef arguments keep their incoming values.
    ''' </summary>
    Private Sub BrowseForSequelObjectHost(ByRef ObjectSystem As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, Optional IncludeScripts As Boolean = False)
        Dim ascdialog As SEQUELdialog

        ascdialog = _sequelConnection.SEQUELdialog
        Try
            With ascdialog
                .flags = CType(327684, SEQUELdialog.dlgFlags)
                .objectMustExist = True
                .objType = "*USRSPC"
                ' This subtype pattern and the Options list go together. When scripts are
                ' included, both are widened by the block below.
                .objSubtype = "SQL*V*"
                .objDatabase = "*SEQUEL"
                .objLibrary = GetLastLibrary(_sequelConnection.SystemName)
                .Options = "Views|Reports|Tables|Applications"
                .OptionSelected = 0
                .DialogTitle = "Select SEQUEL object"
                .NameLabel = "SEQUEL object:"
                .CancelError = True

                If IncludeScripts Then
                    .objSubtype = "SQL*"
                    .Options &= "|Scripts"
                End If

                .ShowOpen()

                ObjectSystem = .objSystem
                ObjectLibrary = .objLibrary
                ObjectName = .objName

                ' Remembers the chosen library under the chosen object's system, so the next
                ' browse on that system starts there.
                RegUtil.SetSystemSetting(ObjectSystem, "LastLibrary", ObjectLibrary)
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a repository file, reads the object identity stored in it, and asks for
    ''' data source credentials when the file requires them. The ByRef arguments are set only when
    ''' all of this succeeds.
    ''' </summary>
    Private Sub BrowseForSequelObjectRepository(ByRef ObjectSystem As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef RepositoryFilePath As String, ByRef RepositoryFileName As String, Optional IncludeScripts As Boolean = False)
        Dim ascdialog As SEQUELdialogIFS
        Dim FilePath As String
        Dim FileName As String
        Dim vptinfo As GalrinorFileStruct

        ascdialog = _sequelConnection.SEQUELdialogIFS

        Try
            With ascdialog
                ' The shared IFS dialog is reset before and after use so that settings from
                ' another caller do not carry over.
                .ResetDialog()
                .HelpContextID = 503
                .CancelError = True
                ' Parents the dialog to the dashboard window so it opens over the dashboard.
                .CallingFormHwnd = _dashboardController.DashboardWindowHandle
                .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgFileMustExist + SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
                .FilePath = _sequelConnection.SwsRepository.path
                .DialogTitle = "Select SEQUEL object"
                .FilterLabelText = "File type:"
                .filter = "ViewPoint files (*.vptview;*.vptreport;*.vptreporth;*.vptscript;*.vptscriptv;*.vpttablec;*.vpttableh;*.vptapp)|*.vptview;*.vptreport;*.vptreporth;*.vptscript;*.vptscriptv;*.vpttablec;*.vpttableh;*.vptapp"
                .filter &= "|Views (*.vptview)|*vptview"
                .filter &= "|Reports (*.vptreport;*.vptreporth)|*.vptreport;*.vptreporth"
                .filter &= "|Script (*.vptscript;*.vptscriptv)|*vptscript;*.vptscriptv"
                .filter &= "|Tables (*.vpttablec;*.vpttableh)|*.vpttablec;*.vpttableh"
                .filter &= "|Applications (*.vptapp)|*.vptapp"
                .FilterIndex = 1
                .RepositoryOnly = True
                .RepositoryLibrary = _sequelConnection.DftRepositoryLib
                .ShowSelect()
                FileName = .FileName
                FilePath = .FilePath
                .ResetDialog()
            End With

            ' Reads the system, library and object stored in the chosen repository file.
            vptinfo = _sequelConnection.SwsRepository.GetGalrinorInfo(FilePath, FileName)

            Try
                ' An empty library means the file gave no usable object, so the method leaves
                ' without changing the ByRef arguments.
                If vptinfo.lib <> "" Then
                    ' Credentials are requested when the data source sets prompt or isJde. If the
                    ' user refuses, the method exits and nothing is returned to the controller.
                    If vptinfo.datasourceinfo.prompt Or vptinfo.datasourceinfo.isJde Then
                        If Not _sequelConnection.SwsRepository.PromptForDsCreds(vptinfo.datasourceinfo) Then
                            vptinfo = Nothing
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If
            Catch
                Exit Sub
            End Try
            ObjectSystem = vptinfo.system
            ObjectLibrary = vptinfo.lib
            ObjectName = vptinfo.obj
            ' Stores the folder relative to the repository root using the "*REPOSITORY" token. For
            ' example, with root "/R" and FilePath "/R/sales", the result is "*REPOSITORY/sales".
            RepositoryFilePath = Replace(FilePath, _sequelConnection.SwsRepository.path, "*REPOSITORY")
            RepositoryFileName = FileName
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the object cannot be created or a client report is refused. When the
    ''' runtime-variable check is cancelled, the jump to ResetCursor skips the display but the
    ''' function still returns True.
    ''' </summary>
    Private Function _dashboardController_DisplaySequelObjectEvent(ByRef ObjectSystem As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef FullRepositoryFilePath As String, HostControlHandle As Integer, UseGlobalVars As Boolean, varDict As Dictionary(Of String, String)) As Boolean Handles _dashboardController.DisplaySequelObjectEvent
        Dim RepositoryFolder As String = Nothing
        Dim RepositoryFile As String = Nothing
        Dim objectView As SEQUELobject
        Dim objectObject As SEQUELobject
        Dim tmpVal As Boolean
        Dim clientOKstring As String
        Dim txtPrompt As String
        Dim txtTitle As String
        Dim ret As Object
        Dim tmpFlag As Boolean

        ' Splits a "folder/file" reference into its two parts. For a host object the string is
        ' empty and both parts stay Nothing.
        If FullRepositoryFilePath <> "" Then ParseRepositoryPath(FullRepositoryFilePath, RepositoryFolder, RepositoryFile)

        objectView = CreateSEQUELobject(ObjectSystem, ObjectLibrary, ObjectName, Nothing, "", RepositoryFolder, RepositoryFile)

        If objectView Is Nothing Then
            Return False
        End If

        ' A script object is swapped for the view it names, and the script's options file and
        ' application settings are copied onto that view. The script itself is recorded in the
        ' recent list and then removed from the connection's object collection by its ID.
        If objectView.ObjectReturnType = SEQUELobject.ObjectTypeEnum.script Then
            objectObject = objectView
            objectView = CreateSEQUELobject(objectObject.ObjectSystem, objectObject.ViewLibrary, objectObject.viewName, Nothing, "", "", "")
            objectView.OptFileLibrary = objectObject.OptFileLibrary
            objectView.OptFileName = objectObject.OptFileName
            objectView.OptFileMember = objectObject.OptFileMember
            objectView.appName = objectObject.appName
            objectView.AppLibrary = objectObject.AppLibrary

            SaveRecent(objectObject, 0, True)
            objectView.SEQUELconnection.SEQUELobjects.Remove(objectObject.ObjectID)
        End If

        objectView.DashboardHwnd = 0
        ' A client report is allowed only when AllowClientReport returns an empty string. Any
        ' other text is the reason shown to the user.
        If objectView.ObjectReturnType = SEQUELobject.ObjectTypeEnum.ClientReport Then
            clientOKstring = objectView.SEQUELconnection.AllowClientReport
            If clientOKstring <> "" Then
                txtPrompt = "You may not choose client report because " & clientOKstring
                txtTitle = "Client Report Option"
                safeMsgBox(txtPrompt, MsgBoxStyle.Exclamation, txtTitle, Nothing, Nothing, Enum_msgType.WarningMsg)
                Return False
            End If
        End If

        ' CursorWait is paired with CursorReset at the ResetCursor label. The GoTo there keeps the
        ' cursor restored when the variable check is cancelled.
        CursorWait()
        tmpVal = False

        If objectView.SEQUELvariables.count > 0 Then
            ' With global variables, values come from varDict or the prompted global object.
            ' Otherwise the user is prompted for this object alone.
            If UseGlobalVars Then
                SetGlobalVariables(objectView.SEQUELvariables, varDict)
            Else
                If Not CheckRunTimeVariables(objectView, "DisplaySEQUELobject", False, Nothing, 0, False) Then
                    GoTo ResetCursor
                End If
                ' Asks at most once, and only if some variable does not use "*NOPROMPT". The loop
                ' exits after the first prompting variable. Answering Yes makes tmpVal True, which
                ' is passed on to DisplaySEQUELobject.
                For Each tmpVariable As SEQUELvariable In objectView.SEQUELvariables
                    If StrComp(tmpVariable.PromptText, "*NOPROMPT", CompareMethod.Text) = 0 Then Continue For
                    txtPrompt = "Do you want to save the variable values with the Dashboard?" & ControlChars.Cr & ControlChars.Lf &
                                "Selecting no will prompt the user when the Dashboard is opened."
                    txtTitle = "Run Time Variables"
                    ret = MessageBox.Show(New WindowWrapper(_dashboardController.DashboardWindowHandle), txtPrompt, txtTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If ret = System.Windows.Forms.DialogResult.Yes Then
                        tmpVal = True
                    End If
                    Exit For
                Next
            End If
        End If

        ' The embedding target must be set before DisplaySEQUELobject runs, so the object is shown
        ' inside the dashboard's host control.
        objectView.DashboardHostControlHandle = HostControlHandle
        tmpFlag = False

        DisplaySEQUELobject(objectView, tmpFlag, False, False, False, False, tmpVal, 0, 0, False, False, Nothing, False, Nothing, Me)

ResetCursor:
        tmpFlag = False
        CursorReset(tmpFlag)

        Return True
    End Function

    ''' <summary>
    ''' Fills each variable from varDict by its name minus the first character; for example,
    ''' "xREGION" looks up "REGION". A variable missing from varDict, or every variable when varDict
    ''' is Nothing, takes the value of the global variable with the same full name. If several
    ''' match, the last one wins.
    ''' </summary>
    Private Sub SetGlobalVariables(ByRef vars As SEQUELvariables, varDict As Dictionary(Of String, String))
        Dim tmpVar As SEQUELvariable
        Dim value As String
        For Each tmpVar In vars
            If varDict IsNot Nothing AndAlso varDict.ContainsKey(tmpVar.VariableName.Substring(1)) Then
                ' Reset before TryGetValue so that no value left from the previous variable can be
                ' assigned.
                value = ""
                If varDict.TryGetValue(tmpVar.VariableName.Substring(1), value) Then
                    tmpVar.VariableValue = value
                End If
            Else
                For Each globalVar As SEQUELvariable In Me.GlobalVariablesObject.SEQUELvariables
                    If tmpVar.VariableName = globalVar.VariableName Then tmpVar.VariableValue = globalVar.VariableValue
                Next
            End If
        Next
    End Sub

    Private Sub _dashboardController_ProcessActionEvent(Action As String) Handles _dashboardController.ProcessActionEvent
        ' The action string from the dashboard is run by the shared parameter parser, using this
        ' connection.
        ParseParameters.ParseParms(Action, False, Nothing, False, 0, Nothing, _sequelConnection)
    End Sub

    ''' <summary>
    ''' Shows the shortcut form and returns the action it builds. For a repository object, the
    ''' host-style "/V:system/library/object" reference is turned into a repository reference.
    ''' </summary>
    Private Sub _dashboardController_ShowShortcutEvent(SystemName As String, LibraryName As String, ObjectName As String, RepositoryFilePath As String, RepositoryFileName As String, ByRef ReturnAction As String) Handles _dashboardController.ShowShortcutEvent
        Dim frm As frmShortCut

        frm = New frmShortCut
        frm.DashboardMode = True
        frm.sysName = SystemName
        frm.libName = LibraryName
        frm.objName = ObjectName
        frm.ShowDialog()
        If frm.DashboardAction <> "" Then
            ReturnAction = frm.DashboardAction
            ' For example, with system S, library L, object O, folder "/repo/a", file "f.vptview"
            ' and repository root "/repo", the reference "/V:S/L/O" becomes "/V:/repo/a/f.vptview"
            ' and then "/V:*REPOSITORY/a/f.vptview". The root is matched without regard to case.
            If RepositoryFileName <> "" Then
                Dim objRef As String
                objRef = "/V:" & SystemName & "/" & LibraryName & "/" & ObjectName
                objRef = Replace(ReturnAction, objRef, "/V:" & RepositoryFilePath & "/" & RepositoryFileName)
                ReturnAction = Replace(objRef, _sequelConnection.SwsRepository.path, "*REPOSITORY", 1, , CompareMethod.Text)
            End If
        End If
        frm = Nothing
    End Sub

    ''' <summary>
    ''' On input, ReturnAction carries the calling window handle as text. It is read with CInt, so
    ''' non-numeric text throws, and then it is cleared so it can carry the form's action back out.
    ''' </summary>
    Private Sub ShowShortCut(SystemName As String, LibraryName As String, ObjectName As String, ByRef ReturnAction As String)
        Dim frm As frmShortCut
        Dim CallingWindowHandle As Integer

        frm = New frmShortCut

        CallingWindowHandle = CInt(ReturnAction)
        ReturnAction = ""

        frm.DashboardMode = True
        frm.libName = LibraryName
        frm.sysName = SystemName
        frm.objName = ObjectName
        frm.ShowDialog(New WindowWrapper(CallingWindowHandle))
        If frm.DashboardAction <> "" Then ReturnAction = frm.DashboardAction
        frm = Nothing
        ' After the modal form closes, WM_NCACTIVATE with -1 is sent to the calling window when
        ' its handle is nonzero, so its frame is drawn as active again.
        If Not CallingWindowHandle = Nothing Then SendMessage(CallingWindowHandle, WM_NCACTIVATE, -1, 0)
    End Sub

    ''' <summary>
    ''' Only the window, host handle and save flag are passed to the controller. Key, order and
    ''' loadOrder are accepted but not forwarded.
    ''' </summary>
    Public Sub EmbedDisplayedSequelObject(ByRef Window As Form, HostControlHandle As Integer, SaveVariableValues As Boolean, Optional Key As String = "", Optional order As Integer = 0, Optional loadOrder As Integer = 0)
        _dashboardController.EmbedDisplayedSequelObject(Window, HostControlHandle, SaveVariableValues)
    End Sub

    Public Sub DataChangedEvent(key As String)
        _dashboardController.DataChangedEvent(key)
    End Sub

    Public Sub viewSelectionChanged(newVal As String, hWnd As Integer)
        _dashboardController.viewSelectionChanged(newVal, hWnd)
    End Sub

    ''' <summary>
    ''' CleanupWebPreview must run before the connection is cleared, because it sends its delete
    ''' command through _sequelConnection.
    ''' </summary>
    Private Sub _dashboardController_DashboardClosingEvent() Handles _dashboardController.DashboardClosingEvent
        CleanupWebPreview()
        If startupFormLoaded Then My.Forms.frmStart.Close()
        _sequelConnection = Nothing
        _dashboardController = Nothing
        ' Dropping both references and then collecting, followed by a one-second pause, gives
        ' released objects time to be finalized before the process goes on.
        GC.Collect()
        Sleep(1000)
    End Sub

    ''' <summary>
    ''' The ByRef values passed in act as defaults for any missing registry value. If the key does
    ''' not exist, they are returned unchanged. The colour is kept as an OLE colour integer, and the
    ''' values SaveDefaults wrote as strings are converted back implicitly on assignment.
    ''' </summary>
    Private Sub _dashboardController_GetDefaultsEvent(ByRef WorkspaceColor As Color, ByRef SnapToGrid As Boolean, ByRef GridSpacing As Integer) Handles _dashboardController.GetDefaultsEvent
        Dim key As RegistryKey

        key = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
        If Not key Is Nothing Then
            Dim oleColor As Integer = ColorTranslator.ToOle(WorkspaceColor)
            WorkspaceColor = ColorTranslator.FromOle(key.GetValue("DashboardWorkspaceColor", oleColor))
            GridSpacing = key.GetValue("DashboardGridSpacing", GridSpacing)
            SnapToGrid = key.GetValue("DashboardSnapToGrid", SnapToGrid)
            key.Close()
        End If
    End Sub

    Private Sub _dashboardController_SaveDefaultsEvent(WorkspaceColor As Color, SnapToGrid As Boolean, GridSpacing As Integer) Handles _dashboardController.SaveDefaultsEvent
        Dim key As RegistryKey
        Dim oleColor As Integer

        ' OpenSubKey does not create the key, so nothing is saved if the key is missing.
        key = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
        If Not key Is Nothing Then
            oleColor = ColorTranslator.ToOle(WorkspaceColor)
            key.SetValue("DashboardWorkspaceColor", oleColor.ToString)
            key.SetValue("DashboardGridSpacing", GridSpacing.ToString)
            ' A Boolean is stored through its string form, "True" or "False", which the read
            ' handler converts back.
            key.SetValue("DashboardSnapToGrid", SnapToGrid)
            key.Close()
        End If
    End Sub

    ''' <summary>
    ''' This handler and the ones below choose the form by its Name. A form type not listed is
    ''' ignored without error.
    ''' </summary>
    Private Sub _dashboardController_SequelObjectShowMenuEvent(form As Form, ShowMenu As Boolean) Handles _dashboardController.SequelObjectShowMenuEvent
        Select Case form.Name
            Case "frmViewer" : DirectCast(form, frmViewer).ToolbarShown = ShowMenu
            Case "frmSplFile" : DirectCast(form, frmSplFile).ToolbarShown = ShowMenu
            Case "frmCrystal1" : DirectCast(form, frmCrystal1).ToolbarShown = ShowMenu
            Case "frmCrystal2" : DirectCast(form, frmCrystal2).ToolbarShown = ShowMenu
            Case "frmPrintCT" : DirectCast(form, frmPrintCT).ToolbarShown = ShowMenu
        End Select
    End Sub

    ''' <summary>
    ''' Only the viewer form supports automatic refresh; Seconds sets its refresh interval.
    ''' </summary>
    Private Sub _dashboardController_SequelObjectSetRefreshEvent(form As Form, Seconds As Integer) Handles _dashboardController.SequelObjectSetRefreshEvent
        Select Case form.Name
            Case "frmViewer" : DirectCast(form, frmViewer).RefreshRate = Seconds
        End Select
    End Sub

    ''' <summary>
    ''' The row start/end and column start/end values are narrowed to Short, so a value outside the
    ''' Short range throws an OverflowException.
    ''' </summary>
    Private Sub _dashboardController_SequelObjectGetGridDataEvent(form As Form, rs As Integer, re As Integer, cs As Integer, ce As Integer, ByRef data As String) Handles _dashboardController.SequelObjectGetGridDataEvent
        Select Case form.Name
            Case "frmViewer" : data = DirectCast(form, frmViewer).getSelectedDataXML(CType(rs, Short), CType(re, Short), CType(cs, Short), CType(ce, Short))
        End Select
    End Sub

    Private Sub _dashboardController_SequelObjectCreateNewChart(form As Form, rs As Integer, re As Integer, cs As Integer, ce As Integer, Handle As Integer) Handles _dashboardController.SequelObjectCreateNewChart
        Select Case form.Name
            Case "frmViewer" : DirectCast(form, frmViewer).createChartFromDashboard(CType(rs, Short), CType(re, Short), CType(cs, Short), CType(ce, Short), Handle)
        End Select
    End Sub

    Private Sub _dashboardController_ShowChartPropertiesEvent(form As Form) Handles _dashboardController.ShowChartPropertiesEvent
        Select Case form.Name
            Case "frmGrapher" : DirectCast(form, frmGrapher).ShowProperties()
        End Select
    End Sub

    Private Sub _dashboardController_ChartGetPropertiesEvent(form As Form, ByRef data As System.Collections.Generic.Dictionary(Of String, String)) Handles _dashboardController.ChartGetPropertiesEvent
        Select Case form.Name
            Case "frmGrapher" : data = DirectCast(form, frmGrapher).GetProperties()
        End Select
    End Sub

    ''' <summary>
    ''' Copies chart settings through a temporary .GSP file. The source saves its graph to that
    ''' file, and the target reads properties from the same name and file.
    ''' </summary>
    Private Sub _dashboardController_ChartCopyPropertiesEvent(chartFormFrom As Form, chartFormTo As Form) Handles _dashboardController.ChartCopyPropertiesEvent
        Dim frm1 As frmGrapher = DirectCast(chartFormFrom, frmGrapher)
        Dim frm2 As frmGrapher = DirectCast(chartFormTo, frmGrapher)
        Dim tempFile As String = Path.GetTempPath & Guid.NewGuid.ToString & ".GSP"
        frm1.Graph1.GraphName = "bogus"
        frm1.Graph1.GraphFile = tempFile
        frm1.Graph1.DrawMode = GraphsLib.DrawModeConstants.gphSaveGraph
        frm2.Graph1.GraphName = "bogus"
        frm2.Graph1.GraphFile = tempFile
        ' The target is switched to gphInvalid before gphReadProperties, so the read is always a
        ' change of DrawMode.
        frm2.Graph1.DrawMode = GraphsLib.DrawModeConstants.gphInvalid
        frm2.Graph1.DrawMode = GraphsLib.DrawModeConstants.gphReadProperties
        File.Delete(tempFile)
    End Sub

    Private Sub _dashboardController_SequelObjectLoadChart(form As Form, vptfile As String, chartkey As String, handle As Integer) Handles _dashboardController.SequelObjectLoadChart
        Select Case form.Name
            Case "frmViewer" : CType(form, frmViewer).loadChartFromDashboard(vptfile, chartkey, handle)
        End Select
    End Sub

    ''' <summary>
    ''' Success is True only when the object is created or a web preview is requested. The web
    ''' preview case sets Success whatever the preview's outcome.
    ''' </summary>
    Private Sub _dashboardController_SaveDashboardToHostEvent(vptfile As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef ObjectDescription As String, PromptForUserspace As Boolean, ByRef Success As Boolean) Handles _dashboardController.SaveDashboardToHostEvent
        Dim ascdialog As SEQUELdialog
        Dim tmpLib As String
        Dim tmpName As String
        Dim tmpPub As String = Nothing
        Dim tmpDesc As String
        Dim tmpObject As SEQUELobject
        Dim DisplayError As String = Nothing

        ascdialog = _sequelConnection.SEQUELdialog
        tmpLib = ObjectLibrary
        tmpName = ObjectName
        tmpDesc = ObjectDescription

        ' The name "WEB" in library "SEQUEL_TMP" is reserved to mean a browser preview rather than
        ' a real save.
        If ObjectName = "WEB" And ObjectLibrary = "SEQUEL_TMP" Then
            PreviewWebDashboard(vptfile)
            Success = True
            Exit Sub
        End If

        'Save as galrinor in host
        Try
            ' With CancelError set, cancelling ShowSave throws, and the Catch reports Success =
            ' False. The ByRef name, library and description change only after CreateGALRINOR succeeds.
            If PromptForUserspace Then
                ' An empty library falls back to the one last used on this system.
                If tmpLib = "" Then tmpLib = GetLastLibrary(_sequelConnection.SystemName)
                With ascdialog
                    .flags = CType(3140, SEQUELdialog.dlgFlags)
                    .objType = "*USRSPC"
                    .objSubtype = "*"
                    .objDatabase = "*SEQUEL"
                    .DialogTitle = "Select SEQUEL object"
                    .NameLabel = "SEQUEL object:"
                    .CancelError = True

                    .DialogTitle = "Save Dashboard As"
                    .NameLabel = "Dashboard name:"
                    .UseSmallTextLimit = True

                    .objDatabase = "*SEQUEL"
                    .objLibrary = tmpLib
                    .objName = tmpName
                    .objDescription = tmpDesc
                    .ShowSave()

                    tmpLib = .objLibrary
                    tmpName = .objName
                    tmpDesc = .objDescription
                    ' The public authority is only read in the prompted path. Otherwise tmpPub
                    ' stays Nothing and is assigned as such below.
                    tmpPub = .objPublicAuthority
                End With
                ' The new object has no name until CreateGALRINOR succeeds. The name, library and text
                ' are assigned afterwards.
                tmpObject = _sequelConnection.SEQUELobjects.Add("", "")
                tmpObject.PublicAuthority = tmpPub
            Else
                ' Without a prompt, the dashboard is created under the library and name it already
                ' has.
                tmpObject = _sequelConnection.SEQUELobjects.Add(tmpLib, tmpName, SEQUELobject.ObjectTypeEnum.Dashboard)
            End If

            tmpObject.ObjectText = tmpDesc
            tmpObject.CreateGALRINOR(vptfile, tmpLib, tmpName, DisplayError)
            ' An empty DisplayError is the only success signal checked after CreateGALRINOR.
            If DisplayError = "" Then
                tmpObject.ObjectName = tmpName
                tmpObject.ObjectLibrary = tmpLib
                tmpObject.ObjectText = tmpDesc
                tmpObject.PublicAuthority = tmpPub
                SaveRecent(tmpObject, 0, True)
                ObjectLibrary = tmpLib
                ObjectName = tmpName
                ObjectDescription = tmpDesc
                Success = True
                MessageBox.Show("Dashboard " & tmpName & " saved in library " & tmpLib)
            Else
                Success = False
                MessageBox.Show("There was a problem and the dashboard was not saved.")
            End If
        Catch ex As Exception
            Success = False
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Saves the dashboard to a temporary user space named "WEB" plus the job number, so each job
    ''' has its own preview object, and opens it in a browser. CleanupWebPreview later deletes the
    ''' same name when the dashboard closes.
    ''' </summary>
    Private Sub PreviewWebDashboard(vptfile As String)
        Dim tmpLib As String
        Dim tmpName As String
        Dim tmpDesc As String
        Dim tmpObject As SEQUELobject
        Dim DisplayError As String = Nothing
        Dim existinglink As String
        Dim webhost As String

        'Save as galrinor in host
        tmpLib = "SEQUEL_TMP"
        tmpName = "WEB" & _sequelConnection.JobNumber
        ' The description is the short date (M/d/yy), the short time and the job number.
        tmpDesc = String.Format("Date: {0:M/d/yy} Time: {1:t} Job: {2}", Now(), Now(), _sequelConnection.JobNumber)

        Try
            ' A nonzero CHKOBJ result means the temporary library is absent, so the method stops
            ' before asking for a URL.
            If _sequelConnection.RunAS400Command("CHKOBJ OBJ(" & tmpLib & ") OBJTYPE(*LIB)") <> 0 Then
                MessageBox.Show("The SEQUEL temporary library (" & tmpLib & ") does not exist.", "Sequel Dashboard")
                Exit Sub
            End If

            'Get web preview url
            existinglink = _sequelConnection.GetWebUrl()
            ' The stored URL is offered as the default. An empty answer cancels, and the URL is
            ' saved only if the user changed it.
            webhost = InputBox("Enter the URL of the web server to handle preview requests:", "Web Preview", existinglink)
            If webhost = "" Then Exit Sub
            If webhost <> existinglink Then _sequelConnection.SaveWebUrl(webhost)

            tmpObject = _sequelConnection.SEQUELobjects.Add("", "")
            tmpObject.ObjectText = tmpDesc
            tmpObject.CreateGALRINOR(vptfile, tmpLib, tmpName, DisplayError)
            If DisplayError = "" Then
                tmpObject.ObjectName = tmpName
                tmpObject.ObjectLibrary = tmpLib
                tmpObject.ObjectText = tmpDesc

                tmpObject.PreviewResultsInBrowser("")
                ' Set only after the preview object exists, so closing deletes it.
                _usedWebPreview = True
            Else
                MessageBox.Show("There was a problem and the dashboard was not saved.")
            End If
        Catch ex As Exception
            MessageBox.Show("There was a problem and the dashboard was not saved.")
        End Try
    End Sub

    ''' <summary>
    ''' Fills in default file name, folder and library first. With a prompt, the dashboard is stored
    ''' as an object and also copied as a file into the chosen repository folder. Without one, it is
    ''' only created as an object under the current library and name.
    ''' </summary>
    Private Sub _dashboardController_SaveDashboardToRepositoryEvent(vptfile As String, ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef RepositoryName As String, ByRef RepositoryFilePath As String, ByRef RepositoryFileName As String, ByRef ObjectDescription As String, PromptForRepositoryFile As Boolean, ByRef Success As Boolean) Handles _dashboardController.SaveDashboardToRepositoryEvent
        Dim ascdialog As SEQUELdialogIFS
        Dim tmpObject As SEQUELobject
        Dim DisplayError As String = Nothing
        Dim PcDir As String
        Dim PcMember As String
        Dim tmpObject2 As String = Nothing

        If RepositoryFileName = "" Then RepositoryFileName = "dashboard.vptdash"
        If RepositoryFilePath = "" Then RepositoryFilePath = _sequelConnection.SwsRepository.path
        If ObjectLibrary = "" Then ObjectLibrary = _sequelConnection.DftRepositoryLib

        If PromptForRepositoryFile Then
            ascdialog = _sequelConnection.SEQUELdialogIFS
            ascdialog.ResetDialog()
            ascdialog.CancelError = True
            ascdialog.CallingFormHwnd = _dashboardController.DashboardWindowHandle
            ascdialog.flags = 2 + 8 + 32
            ascdialog.FilePath = RepositoryFilePath
            ascdialog.FileName = RepositoryFileName
            ascdialog.FileDescription = ObjectDescription
            ascdialog.RepositoryLibrary = ObjectLibrary
            ascdialog.DialogTitle = "Save to Repository"
            ascdialog.OKbuttonText = "Save"
            ascdialog.filter = "ViewPoint files (*.vptdash)|*.vptdash"
            ascdialog.RepositoryOnly = True

            Try
                ' With CancelError set, cancelling throws, and the method reports failure without
                ' changing any ByRef value.
                ascdialog.ShowSave(, True)
            Catch ex As Exception
                Success = False
                Exit Sub
            End Try

            ' Any nonzero StrComp is True here. A change of library or folder (compared without
            ' case) or of file name (compared with case) makes a new unique object name from the
            ' file name. For example, "LIB" versus "lib" counts as the same, but "a.vptdash"
            ' versus "A.vptdash" does not.
            If StrComp(ObjectLibrary, ascdialog.RepositoryLibrary, CompareMethod.Text) Or StrComp(RepositoryFileName, ascdialog.FileName, CompareMethod.Binary) Or StrComp(RepositoryFilePath, ascdialog.FilePath, CompareMethod.Text) Then
                ObjectName = _sequelConnection.CreateUniqueName(ascdialog.FileName, ascdialog.RepositoryLibrary)
                ObjectLibrary = ascdialog.RepositoryLibrary
                tmpObject = _sequelConnection.SEQUELobjects.Add("", "")
                tmpObject.PublicAuthority = ascdialog.objPublicAuthority
            Else
                tmpObject = _sequelConnection.SEQUELobjects.Add(ObjectLibrary, ObjectName, SEQUELobject.ObjectTypeEnum.Dashboard)
            End If
            ' The dialog's description, folder and file name go back to the controller through the
            ' ByRef arguments.
            ObjectDescription = ascdialog.FileDescription
            RepositoryFilePath = ascdialog.FilePath
            RepositoryFileName = ascdialog.FileName
            ascdialog.ResetDialog()
            ascdialog = Nothing

            tmpObject.ObjectText = ObjectDescription
            tmpObject.RepositoryFileName = RepositoryFileName
            tmpObject.RepositoryFilePath = RepositoryFilePath
            tmpObject.CreateGALRINOR(vptfile, ObjectLibrary, ObjectName, DisplayError)
            If DisplayError = "" Then
                tmpObject.ObjectName = ObjectName
                tmpObject.ObjectLibrary = ObjectLibrary
            Else
                Success = False
                safeMsgBox("ViewPoint was unable to create the Dashboard.", MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                Exit Sub
            End If

            ' After the object is created, a second copy is written to a GUID-named temp file of
            ' type "SQLDASH". It is copied to folder/file in the repository, and the temp file is
            ' deleted.
            PcDir = System.IO.Path.GetTempPath
            PcMember = Guid.NewGuid().ToString()

            _sequelConnection.SEQUELconnections.CreateGALRINOR(PcDir, _sequelConnection.SystemName, ObjectLibrary, ObjectName, "SQLDASH", tmpObject2, PcMember)
            _sequelConnection.CopyPCfileToIFS(PcDir & "/" & PcMember, RepositoryFilePath & "/" & RepositoryFileName)
            DeleteFile(PcDir & "/" & PcMember)
        Else
            tmpObject = _sequelConnection.SEQUELobjects.Add(ObjectLibrary, ObjectName, SEQUELobject.ObjectTypeEnum.Dashboard)
            tmpObject.CreateGALRINOR(vptfile, ObjectLibrary, ObjectName, DisplayError)
            If DisplayError <> "" Then
                Success = False
                safeMsgBox("ViewPoint was unable to create the Dashboard.", MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                Exit Sub
            End If
        End If

        Success = True
        ' Both save paths reach here only after CreateGALRINOR reported no error.
        SaveRecent(tmpObject, 0, True)
        safeMsgBox(RepositoryFileName & " saved in repository folder " & RepositoryFilePath, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
    End Sub

    ''' <summary>
    ''' Lets the user pick a host dashboard of subtype "SQLDASH" and opens it in design mode. Cancel
    ''' or any error leaves the current dashboard as it is.
    ''' </summary>
    Private Sub _dashboardController_BrowseForSequelDashboardHostEvent() Handles _dashboardController.BrowseForSequelDashboardHostEvent
        Dim ascdialog As SEQUELdialog = _sequelConnection.SEQUELdialog

        Try
            With ascdialog
                .flags = SEQUELdialog.dlgFlags.dlgCenterDialog
                .objectMustExist = True
                .objType = "*USRSPC"
                .objSubtype = "SQLDASH"
                .objDatabase = "*SEQUEL"
                .objLibrary = GetLastLibrary(_sequelConnection.SystemName)
                .DialogTitle = "Select SEQUEL Dashboard to open"
                .NameLabel = "SEQUEL object:"
                .CancelError = True
                .ShowOpen()

                Dim [lib] As String
                Dim name As String

                [lib] = .objLibrary
                name = .objName

                ' The chosen library is saved for this system, so the next browse starts there.
                RegUtil.SetSystemSetting(_sequelConnection.SystemName, "LastLibrary", [lib])

                [lib] = .objLibrary
                name = .objName
                OpenDashboardSequelObject(CreateSEQUELobject(_sequelConnection.SystemName, [lib], name, Nothing, "", "", ""), True)
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same selection and credential checks as BrowseForSequelObjectRepository, but limited to
    ''' dashboard files. The dashboard opens in design mode with the repository name, folder and
    ''' file read from the chosen file.
    ''' </summary>
    Private Sub _dashboardController_BrowseForSequelDashboardRepositoryEvent() Handles _dashboardController.BrowseForSequelDashboardRepositoryEvent
        Dim ascdialog As SEQUELdialogIFS = _sequelConnection.SEQUELdialogIFS
        Dim FilePath As String
        Dim RepositoryFileName As String
        Dim vptinfo As GalrinorFileStruct

        Try
            With ascdialog
                .ResetDialog()
                .HelpContextID = 503
                .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgFileMustExist + SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
                .CancelError = True
                .CallingFormHwnd = _dashboardController.DashboardWindowHandle
                .FilePath = _sequelConnection.SwsRepository.path
                .DialogTitle = "Select SEQUEL Dashboard to open"
                .FilterLabelText = "File type:"
                .filter = "Dashboards (*.vptdash)|*vptdash"
                .FilterIndex = 1
                .RepositoryOnly = True
                .RepositoryLibrary = _sequelConnection.DftRepositoryLib
                .ShowSelect()
                ' An empty file name means nothing was picked. The dialog is reset on this and
                ' every other exit path.
                If .FileName = "" Then
                    .ResetDialog()
                    Exit Sub
                End If
                FilePath = .FilePath
                RepositoryFileName = .FileName
                vptinfo = _sequelConnection.SwsRepository.GetGalrinorInfo(FilePath, RepositoryFileName)
                Try
                    If vptinfo.lib <> "" Then
                        If vptinfo.datasourceinfo.prompt Or vptinfo.datasourceinfo.isJde Then
                            If Not _sequelConnection.SwsRepository.PromptForDsCreds(vptinfo.datasourceinfo) Then
                                vptinfo = Nothing
                                .ResetDialog()
                                Exit Sub
                            End If
                        End If
                    Else
                        .ResetDialog()
                        Exit Sub
                    End If
                Catch ex As Exception
                    .ResetDialog()
                    Exit Sub
                End Try
                OpenDashboardSequelObject(CreateSEQUELobject(_sequelConnection.SystemName, vptinfo.lib, vptinfo.obj, Nothing, vptinfo.RepositoryName, vptinfo.RepositoryFilePath, vptinfo.RepositoryFileName), True)
                .ResetDialog()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and sets GraphicFile to a "*REPOSITORY"-relative folder, a slash and the file
    ''' name. It returns False when no file was chosen or the dialog threw.
    ''' </summary>
    Private Function _dashboardController_BrowseForGraphicFileRepositoryEvent(ByRef GraphicFile As String) As Boolean Handles _dashboardController.BrowseForGraphicFileRepositoryEvent
        Dim ret As Boolean
        Dim ascdialog As SEQUELdialogIFS = _sequelConnection.SEQUELdialogIFS

        Try
            With ascdialog
                .ResetDialog()
                .HelpContextID = 503
                .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgFileMustExist + SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
                .CancelError = True
                .CallingFormHwnd = _dashboardController.DashboardWindowHandle
                .FilePath = _sequelConnection.SwsRepository.path
                .DialogTitle = "Select image file"
                .FilterLabelText = "File type:"
                .filter = "All Graphic Files (*.bmp;*.dib;*.gif;*.jpg;*.jpeg,*.png,*.wmf;*.emf;*.ico;*.cur)|*.bmp;*.dib;*.gif;*.jpg;*.jpeg;*.png;*.wmf;*.emf;*.ico;*.cur" & _
                        "|All Files (*.*)|*.*"
                .FilterIndex = 1
                .RepositoryOnly = True
                .ShowSelect()
                If .FileName = "" Then
                    .ResetDialog()
                    Return False
                End If
                GraphicFile = Replace(.FilePath, _sequelConnection.SwsRepository.path, "*REPOSITORY") & "/" & .FileName
                .ResetDialog()
                ret = True
            End With
        Catch ex As Exception
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Turns a repository reference into a local Windows file through GetWindowsFile. An empty
    ''' result is treated as failure.
    ''' </summary>
    Private Function _dashboardController_CopyFileFromRepositoryEvent(ByRef FileName As String) As Boolean Handles _dashboardController.CopyFileFromRepositoryEvent
        FileName = _sequelConnection.SwsRepository.GetWindowsFile(FileName)
        If FileName = "" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The first group is greedy, so the split happens at the last slash. For example,
    ''' "*REPOSITORY/a/b.vptview" gives folder "*REPOSITORY/a" and file "b.vptview". An empty path
    ''' leaves both outputs unchanged.
    ''' </summary>
    Private Sub ParseRepositoryPath(FullFilePath As String, ByRef RepositoryFolder As String, ByRef RepositoryFile As String)
        If FullFilePath <> "" Then
            Dim regex As New Regex("^(.*)?\/(.*)$")
            Dim match As Match = regex.Match(FullFilePath)
            If match.Groups.Count = 3 Then
                RepositoryFolder = match.Groups(1).Value
                RepositoryFile = match.Groups(2).Value
            End If
        End If
    End Sub

    Private Sub _dashboardController_SequelObjectShowPrompt(objArray() As String, varArray() As String, ByRef success As Boolean) Handles _dashboardController.SequelObjectShowPrompt
        ' Combines the prompts of the listed objects into one object. That object becomes the
        ' global variable source for SetGlobalVariables and RepromptAll, and combinePrompts sets
        ' success.
        GlobalVariablesObject = _sequelConnection.combinePrompts(objArray, 0, success, varArray)
    End Sub

    Private Sub _dashboardController_SequelObjectRepromptAll(forms As System.Collections.Generic.List(Of Form)) Handles _dashboardController.SequelObjectRepromptAll
        Dim tmpObject As SEQUELobject

        ' Each current value is moved to RepromptValue and cleared, so the prompt shows the
        ' previous answer while the value starts empty.
        For Each vrbl As SEQUELvariable In GlobalVariablesObject.SEQUELvariables
            vrbl.RepromptValue = vrbl.VariableValue
            vrbl.VariableValue = ""
        Next

        ' Only when the prompt is accepted are the new values pushed to each viewer with variables
        ' and every form refreshed. Passing Nothing as the dictionary forces the global fallback
        ' in SetGlobalVariables.
        If GlobalVariablesObject.SEQUELvariables.ShowPrompt(False, True, False) Then
            For Each frm As Form In forms
                Select Case frm.Name
                    Case "frmViewer"
                        tmpObject = (DirectCast(frm, frmViewer)).SEQUELobject
                        If tmpObject.SEQUELvariables.count > 0 Then
                            SetGlobalVariables(tmpObject.SEQUELvariables, Nothing)
                        End If
                End Select
            Next
            RefreshAll(forms)
        End If
    End Sub

    Private Sub _dashboardController_SequelObjectRefreshAll(forms As System.Collections.Generic.List(Of Form)) Handles _dashboardController.SequelObjectRefreshAll
        RefreshAll(forms)
    End Sub

    ''' <summary>
    ''' Only viewer forms reload data. The other listed form types are matched and cast, but no
    ''' refresh is called on them.
    ''' </summary>
    Private Sub RefreshAll(forms As System.Collections.Generic.List(Of Form))
        For Each form As Form In forms
            Select Case form.Name
                Case "frmViewer" : DirectCast(form, frmViewer).refreshData()
                Case "frmSplFile" : Dim tmpobj As frmSplFile = DirectCast(form, frmSplFile)
                Case "frmCrystal1" : Dim tmpobj As frmCrystal1 = DirectCast(form, frmCrystal1)
                Case "frmCrystal2" : Dim tmpobj As frmCrystal2 = DirectCast(form, frmCrystal2)
                Case "frmPrintCT" : Dim tmpobj As frmPrintCT = DirectCast(form, frmPrintCT)
            End Select
        Next
    End Sub

    Private Sub CleanupWebPreview()
        If _usedWebPreview Then
            Try
                ' Deletes the preview user space named in PreviewWebDashboard. Any host error is
                ' ignored so that closing can go on.
                _sequelConnection.RunAS400Command("DLTUSRSPC USRSPC(SEQUEL_TMP/WEB" & _sequelConnection.JobNumber & ")")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub _dashboardController_SequelObjectGetPropertyEvent(form As Form, propertyName As String, ByRef Value As String) Handles _dashboardController.SequelObjectGetPropertyEvent
        Select Case form.Name
            Case "frmViewer"
                Dim frm As frmViewer = DirectCast(form, frmViewer)
                Select Case propertyName
                    Case "Sorting" : Value = frm.Sorting
                End Select
            Case "frmGrapher"
                Dim frm As frmGrapher = DirectCast(form, frmGrapher)
                Select Case propertyName
                    Case "SeriesOrder"
                        Value = frm.SeriesOrder
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Exports each variable of a known form into varDict under its name minus the first character,
    ''' which is the key SetGlobalVariables looks up. Dictionary.Add throws if two variables give
    ''' the same key.
    ''' </summary>
    Private Sub _dashboardController_SequelObjectGetVariableDefEvent(form As Form, ByRef varDict As System.Collections.Generic.Dictionary(Of String, String)) Handles _dashboardController.SequelObjectGetVariableDefEvent
        Dim vars As SEQUELvariables
        Select Case form.Name
            Case "frmViewer" : vars = DirectCast(form, frmViewer).ascobject.SEQUELvariables
            Case "frmSplFile" : vars = DirectCast(form, frmSplFile).ascobject.SEQUELvariables
            Case "frmCrystal1" : vars = DirectCast(form, frmCrystal1).ascobject.SEQUELvariables
            Case "frmCrystal2" : vars = DirectCast(form, frmCrystal2).ascobject.SEQUELvariables
            Case "frmPrintCT" : vars = DirectCast(form, frmPrintCT).ascobject.SEQUELvariables
            Case Else : Exit Sub
        End Select

        Dim value As String = ""

        For Each var As SEQUELvariable In vars
            value = var.VariableValue
            ' A value that starts or ends with a double quote gets an extra pair around it. For
            ' example, "A (with a leading quote) becomes ""A" (with two leading quotes and one
            ' trailing).
            If value.StartsWith("""") Or value.EndsWith("""") Then
                value = """" & value & """"
            End If
            varDict.Add(var.VariableName.Substring(1), value)
        Next
    End Sub

    Private Sub _dashboardController_SequelObjectSetPropertyEvent(form As Form, propertyName As String, value As String) Handles _dashboardController.SequelObjectSetPropertyEvent
        Select Case form.Name
            Case "frmViewer"
                Dim frm As frmViewer = DirectCast(form, frmViewer)
                Select Case propertyName
                    Case "Sorting"
                        frm.Sorting = value
                    ' Removes every selected range in the viewer grid and repaints it, so the
                    ' cleared selection shows at once.
                    Case "ClearGridSelection"
                        frm.grdView.Selection.Ranges.RemoveAll()
                        frm.grdView.Refresh()
                End Select
            Case "frmGrapher"
                Dim frm As frmGrapher = DirectCast(form, frmGrapher)
                Select Case propertyName
                    Case "SeriesOrder"
                        ' "0" lays the chart series out by row, and any other value lays them out
                        ' by column.
                        If value = "0" Then
                            frm.ChartSeriesRow()
                        Else
                            frm.ChartSeriesCol()
                        End If
                End Select
        End Select
    End Sub

    Private Function _dashboardController_SequelObjectExistsEvent(ObjectSystem As String, ObjectLibrary As String, ObjectName As String, ByRef ReturnMessage As String) As Boolean Handles _dashboardController.SequelObjectExistsEvent
        ' Existence is always checked as a "*USRSPC" object, and ReturnMessage carries back the
        ' message from ObjectExists.
        Return ObjectExists(ObjectSystem, ObjectLibrary, ObjectName, ReturnMessage, "*USRSPC")
    End Function

    Private Sub _dashboardController_ShowHelpEvent(index As Integer) Handles _dashboardController.ShowHelpEvent
        ShowHelp(index)
    End Sub

End Class
