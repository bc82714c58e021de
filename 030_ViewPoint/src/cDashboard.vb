' Wraps a late-bound dashboard component created from the ProgID "SEQUEL_Dashboard.Dashboard",
' forwards most calls to it, and reacts to designer events raised through the connection. Events
' arrive in myConnection_designerEvent and are first checked against the component's window
' handle. Some act at once, such as cursor, status, help and script flags. Others store their
' input in a field (newSEQUELobject, VPTtoLoad, mvarGaugeDef, mvarParms) and start DashboardTimer,
' whose Tick handler branches on the timer's Filter string and reads that field back. BogusTimer
' polls once a second and calls Close when the component reports closed or cannot be read.
Option Explicit On

Imports System.Windows.Forms
Imports SEQUEL_Timer
Imports ViewPointNetGauge
Imports SEQUEL.Data

Public Class cDashboard
    ''' <summary>
    ''' Set by ProcessDashboardObject and read by DashboardTimer_Tick and threadStart, so a later
    ''' call overwrites an object that has not yet been displayed.
    ''' </summary>
    Private newSEQUELobject As SEQUELobject

    ''' <summary>
    ''' Filter selects the branch in DashboardTimer_Tick. The AddGauge and ProcessGALRINOR tasks
    ''' also set EventTarget, which Tick copies into ActiveConnections.COMFormHwnd for the length of
    ''' the task.
    ''' </summary>
    Protected WithEvents DashboardTimer As XTimer
    ''' <summary>
    ''' Polls the component's closed flag every 1000 ms while the startup form is loaded.
    ''' </summary>
    Protected WithEvents BogusTimer As XTimer
    ''' <summary>
    ''' Late-bound, so every member call on it is resolved at run time, and a missing member fails
    ''' only when that line runs.
    ''' </summary>
    Private _dashboard As Object
    ''' <summary>
    ''' Handoff from loadGALRINOR to the ProcessGALRINOR branch of DashboardTimer_Tick.
    ''' </summary>
    Private VPTtoLoad As String

    ''' <summary>
    ''' RepromptAll needs this to be set, and doneLoadingGALRINOR hands it to the component.
    ''' </summary>
    Public promptObj As SEQUELobject
    ''' <summary>
    ''' Created lazily by showFrmWait. Besides showing progress, it is the control used to marshal
    ''' events raised off its thread, through InvokeRequired, Invoke and BeginInvoke.
    ''' </summary>
    Dim mvarfrmWait As frmWait
    ''' <summary>
    ''' Handoff from parseDashboardParms to the ParseParms branch of Tick; the Finally there clears
    ''' it after each parse.
    ''' </summary>
    Dim mvarParms As String

    ''' <summary>
    ''' Stays -1 until an ADDGAUGE event stores data1 here; frmGauge.GaugeDef receives it when the
    ''' deferred task runs.
    ''' </summary>
    Dim mvarGaugeDef As Integer = -1
    ''' <summary>
    ''' Compared with the component's DashboardState value. With default numbering, closed is 0,
    ''' open is 1 and closing is 2.
    ''' </summary>
    Public Enum dashboardStateEnum
        closed
        open
        closing
    End Enum

    Public Property dashboard() As Object
        Get
            ' Any read while the field is Nothing creates a new component, including a read after
            ' Close has cleared it; isLoaded tests the field directly to avoid that.
            If _dashboard Is Nothing Then
                _dashboard = CreateObject("SEQUEL_Dashboard.Dashboard")
            End If
            Return _dashboard
        End Get
        Set(ByVal value As Object)
            _dashboard = value
        End Set
    End Property

    Private WithEvents myConnection As SEQUELconnection

    ReadOnly Property dashboardState() As dashboardStateEnum
        Get
            ' The late-bound value is converted to the enum, so the component must report one of
            ' the three numbers above.
            Return dashboard.DashboardState
        End Get
    End Property
    Property SEQUELconnection() As SEQUELconnection
        Get
            Return myConnection
        End Get
        Set(ByVal value As SEQUELconnection)
            ' myConnection is WithEvents, so this assignment also moves the designerEvent handler
            ' to the new connection.
            myConnection = value
            ' Shares the same connection with the component so both sides raise and handle events
            ' on one object.
            If Not dashboard Is Nothing Then
                dashboard.myConnection = myConnection
            End If

        End Set
    End Property
    Public ReadOnly Property isLoaded() As Boolean
        Get
            ' Reads the backing field rather than the property, so asking never instantiates the
            ' component.
            If _dashboard Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Order matters: the wait form shows first, and the connection is pushed before
    ''' SetupNewDashboard runs in the component. Polling then starts so the wrapper closes once the
    ''' user closes the dashboard.
    ''' </summary>
    Public Sub SetupnewDashboard()
        If dashboard Is Nothing Then
            dashboard = CreateObject("SEQUEL_Dashboard.Dashboard")
        End If
        showFrmWait()
        dashboard.myConnection = myConnection
        dashboard.SetupNewDashboard()
        startBogusTimer()
    End Sub
#Region "Control Methods"
    ''' <summary>
    ''' In host mode the component is created and polled straight away; in other modes it is created
    ''' on first access to the property.
    ''' </summary>
    Public Sub New()
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
            dashboard = CreateObject("SEQUEL_Dashboard.Dashboard")
            startBogusTimer()
        End If
    End Sub
    ''' <summary>
    ''' Replacing the WithEvents field moves Tick to the new timer. The empty Filter is fine because
    ''' BogusTimer_Tick does not branch on it.
    ''' </summary>
    Private Sub startBogusTimer()
        BogusTimer = New XTimer
        BogusTimer.Filter = ""
        BogusTimer.Interval = 1000
        BogusTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' GetGalrinorInfo runs outside the Try, so its errors propagate. An empty library, a cancelled
    ''' credentials prompt or any error in that check returns without opening anything.
    ''' </summary>
    Private Sub ProcessDashboardObjectRepo(ByVal repoFilePath As String, ByVal repoFileName As String)
        ' Repository
        Dim galrinorInfo As GalrinorFileStruct = SEQUELconnection.SwsRepository.GetGalrinorInfo(repoFilePath, repoFileName)
        Try
            ' An empty library in the repository entry means there is nothing to open.
            If galrinorInfo.lib <> "" Then
                ' Credentials are asked for when the entry is marked prompt or isJde; the
                ' component's window handle becomes the owner of the dialog. A False result, such
                ' as a cancelled prompt, ends here.
                If (galrinorInfo.datasourceinfo.prompt Or galrinorInfo.datasourceinfo.isJde) _
                   AndAlso Not SEQUELconnection.SwsRepository.PromptForDsCreds(galrinorInfo.datasourceinfo, New WindowWrapper(CInt(dashboard.hwnd))) Then
                    galrinorInfo = Nothing
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        ' Reached only with a library set and credentials not needed or supplied. The repository
        ' path and name come from the looked-up entry, not from the arguments.
        ProcessDashboardObject(galrinorInfo.system, galrinorInfo.lib, galrinorInfo.obj,
                               galrinorInfo.RepositoryFilePath, galrinorInfo.RepositoryFileName)
    End Sub
    ''' <summary>
    ''' Connects to SystemName, builds the object, swaps a template for its parent view, and blocks
    ''' client-report dashboards the connection refuses. The display itself is deferred to
    ''' DashboardTimer_Tick.
    ''' </summary>
    Private Sub ProcessDashboardObject(ByVal SystemName As String, ByVal LibraryName As String, ByVal ObjectName As String, Optional ByVal RepoFilePath As String = "", Optional ByVal RepoFileName As String = "")
        CursorWait()
        Dim connections As SEQUELconnections = ActiveConnections
        ' A Nothing result from Add means no connection to SystemName could be opened, so nothing
        ' is built.
        If connections.Add(SystemName, "", "", "*SEQUEL") Is Nothing Then
            CursorReset(False)
            Exit Sub
        Else
            newSEQUELobject = CreateSEQUELobject(SystemName, LibraryName, ObjectName, Nothing, "", RepoFilePath, RepoFileName)

            'see if this is a dashboard
            If newSEQUELobject IsNot Nothing Then newSEQUELobject.DashboardHwnd = dashboard.hwnd 'so we don't have VB and VBa choking'
            If Not newSEQUELobject Is Nothing Then
                ' For a template, the parent view named by ViewLibrary and viewName is opened
                ' instead. The template's option file and application settings are copied onto it,
                ' the template goes into the recent list, and it is removed from the connection's
                ' objects by its ObjectID.
                If newSEQUELobject.ObjectReturnType = SEQUELobject.ObjectTypeEnum.Template Then
                    'the object you selected is a template, so change the object to the template parent; 
                    Dim testobject As SEQUELobject = newSEQUELobject
                    newSEQUELobject = CreateSEQUELobject(testobject.ObjectSystem, testobject.ViewLibrary, testobject.viewName, Nothing, "", RepoFilePath, RepoFileName)
                    newSEQUELobject.OptFileLibrary = testobject.OptFileLibrary
                    newSEQUELobject.OptFileName = testobject.OptFileName
                    newSEQUELobject.OptFileMember = testobject.OptFileMember
                    newSEQUELobject.appName = testobject.appName
                    newSEQUELobject.AppLibrary = testobject.AppLibrary
                    SaveRecent(testobject, 0, True)


                    myConnection.SEQUELobjects.Remove(testobject.ObjectID.ToString)
                End If

                If newSEQUELobject.ObjectReturnType = SEQUELobject.ObjectTypeEnum.Dashboard Then
                    ' A non-empty AllowClientReport string is the reason text shown to the user;
                    ' an empty string lets the dashboard through.
                    Dim tmpstring As String = newSEQUELobject.SEQUELconnection.AllowClientReport
                    If tmpstring <> "" Then
                        safeMsgBox("You may not choose client report because " & tmpstring, MsgBoxStyle.Exclamation, "Client Report Option", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                        CursorReset(False)
                        Exit Sub
                    End If
                End If

                ' This second wait cursor is paired with the CursorReset at the end of
                ' DashboardTimer_Tick, so the cursor stays busy until the deferred display runs.
                CursorWait()


                ' Assigning a new XTimer to this WithEvents field detaches Tick from any earlier
                ' timer still pending. Only the most recently scheduled deferred task (gauge, GALRINOR,
                ' parms or object) reaches DashboardTimer_Tick.
                DashboardTimer = New XTimer
                DashboardTimer.Filter = "ProcessDashboardObject"
                DashboardTimer.Interval = 10
                DashboardTimer.Enabled = True

            End If

        End If
        CursorReset(False)
    End Sub


    Private Sub myConnection_designerEvent(ByRef eventName As String, ByRef COMFormHwnd As Integer, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object) Handles myConnection.designerEvent
        ' Events whose data5 equals FILTER_SCRIPT are dropped before logging or any handle check.
        If Not String.IsNullOrEmpty(data5) AndAlso data5 = FILTER_SCRIPT Then
            Exit Sub
        End If
        Dim eventSource = "cDashboard_Connection_designerEvent"
        DebugEvent(eventSource, eventName, data1, data5)

        Try
            Dim tmpDashboard = dashboard
            DebugPrint("cDashboard.myConnection_designerEvent")
            DebugPrint("    eventName:      " & eventName)
            DebugPrint("    COMFormHwnd:    " & COMFormHwnd)
            DebugPrint("    dashboard.hwnd: " & dashboard.hwnd)

            'verify event is being sent to this dashboard
            If dashboard.hwnd <> COMFormHwnd Then
                DebugPrint("    dashboard.hwnd <> COMFormHwnd")
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DebugPrint("Error in cDashboard.designerEvent")
            DebugPrint(ex.Message)
        End Try

        ' Event names are matched without regard to case by upper-casing them first.
        Select Case eventName.ToUpperInvariant
            Case "DEBUGPRINT"
                Dim tmpMessage As String = data1
                DebugPrint(tmpMessage)

            Case "CURSORWAIT"
                CursorWait()

            Case "CURSORRESET"
                CursorReset(CBool(data1))
            Case "CURSORRESETALL"
                CursorResetAll()
            ' data1, data2 and data3 carry the system, library and object names.
            Case "PROCESSDASHBOARDOBJECT"
                DebugEvent(eventSource, eventName, data3, data5)

                ProcessDashboardObject(data1, data2, data3)

            ' data1 is the repository file path and data2 the file name.
            Case "PROCESSDASHBOARDOBJECTREPO"
                DebugEvent(eventSource, eventName, data1 & "/" & data2, data5)

                ProcessDashboardObjectRepo(data1, data2)

            Case "PARSEPARMS"
                ' When raised off the wait form's thread, the call is marshalled with a
                ' synchronous Invoke. Without a wait form it runs on the raising thread.
                If Not mvarfrmWait Is Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New parseDashboardParmsDelegate(AddressOf parseDashboardParms), CStr(data1))
                Else
                    parseDashboardParms(data1)
                End If
            Case "REPROMPT"

                RepromptAll()
            Case "ADDGAUGE"
                ' The definition must be stored before addGauge schedules the timer, because the
                ' Tick handler reads the field.
                mvarGaugeDef = data1
                addGauge()
            Case "SHOWSHORTCUT"
                ' data4 is ByRef. It brings the owner window handle in and carries the chosen
                ' action back to the caller.
                ShowShortCut(data1, data2, data3, data4)
            Case "PROCESSVPT"
                loadGALRINOR(data1)
            Case "CLOSING"
                If Not mvarfrmWait Is Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New CloseDelegate(AddressOf Me.Close))
                Else
                    Close()
                End If


            Case "UPDATESTATUS"
                If frmExplorer.isLoaded Then
                    frmExplorer.UpdateStatus(data1)
                End If
            Case "SCRIPTEND"
                gbScriptRunning = False
            ' A normal end and an abnormal end both clear the script-running flag.
            Case "SCRIPTABEND"
                gbScriptRunning = False
            ' Matched so this event is not logged as unknown by Case Else.
            Case "SHOWSHELLERROR"

            Case "WHEREPOP"
                WherePop()

            Case "WHEREPUSH"
                WherePush(data1)

            Case "SETWHAT"
                SetWhat(data1)

            Case "CHANGESYSTEM"
                ' Assigns the field, not the property. The designerEvent handler follows the new
                ' connection for system data1, but the property setter's push to the component
                ' does not run.
                myConnection = Nothing
                myConnection = ActiveConnections.Add(CStr(data1), "", "", "*SEQUEL")

            Case "SHOWHELP"
                ShowHelp(CInt(data1))

            Case "SAVERECENT"
                Dim saveRecentObject = CType(data1, SEQUELobject)
                ' Unlike PARSEPARMS and CLOSING, this uses BeginInvoke, so the raising thread does
                ' not wait for the save. data2 and data3 are converted to Short and Boolean first.
                If Not mvarfrmWait Is Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.BeginInvoke(New SaveRecentDelegate(AddressOf SaveRecent), saveRecentObject, CType(data2, Short), CType(data3, Boolean))
                Else
                    SaveRecent(saveRecentObject, CType(data2, Short), CType(data3, Boolean))
                End If

            Case Else
                DebugEvent(eventSource, String.Format("{0}-Unknown", eventName), data1, data5)
        End Select
    End Sub
    ''' <summary>
    ''' Runs the same steps as the ProcessDashboardObject branch of DashboardTimer_Tick, but passes
    ''' Nothing where that branch passes Me to DisplaySEQUELobject.
    ''' </summary>
    Private Sub threadStart()
        If CheckRunTimeVariables(newSEQUELobject, "DisplaySEQUELobject", False, Nothing, CType(dashboard.hwnd, Integer), False) Then
            Dim saveVariables As Boolean

            ' Only in design mode, and only once: the first variable whose PromptText is not
            ' *NOPROMPT (case-insensitive) triggers one Yes/No question, then the loop ends. If
            ' every variable is *NOPROMPT, saveVariables stays False.
            If newSEQUELobject.SEQUELvariables.count > 0 AndAlso inDesignMode Then
                For Each sv As SEQUELvariable In newSEQUELobject.SEQUELvariables
                    If StrComp(sv.PromptText, "*NOPROMPT", vbTextCompare) <> 0 Then
                        If MessageBox.Show(New WindowWrapper(CInt(dashboard.hwnd)), "Do you want to save the variable values with the Dashboard?" & vbCrLf & "Selecting no will prompt the user when the Dashboard is opened.", "Run Time Variables", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            saveVariables = True
                        End If
                        Exit For
                    End If
                Next
            End If

            DisplaySEQUELobject(newSEQUELobject, False, False, False, False, True, saveVariables, 0, 0, False, False, Nothing, False, Nothing, Nothing)
        End If
        CursorReset(False)
    End Sub
    Private Sub DashboardTimer_Tick(ByRef Timer As SEQUEL_Timer.XTimer) Handles DashboardTimer.Tick
        ' Disabled first so each scheduled task fires once.
        DashboardTimer.Enabled = False
        ' COMFormHwnd holds the scheduling window's handle while the task runs and is reset to 0
        ' at the end. Tasks scheduled without an EventTarget run with the timer's default value.
        ActiveConnections.COMFormHwnd = Timer.EventTarget

        If Timer.Filter = "ProcessDashboardObject" Then
            If CheckRunTimeVariables(newSEQUELobject, "DisplaySEQUELobject", False, Nothing, CType(dashboard.hwnd, Integer), False) Then
                Dim saveVariables As Boolean

                If newSEQUELobject.SEQUELvariables.count > 0 AndAlso inDesignMode Then
                    For Each sv As SEQUELvariable In newSEQUELobject.SEQUELvariables
                        If StrComp(sv.PromptText, "*NOPROMPT", vbTextCompare) <> 0 Then
                            If MessageBox.Show(New WindowWrapper(CInt(dashboard.hwnd)), "Do you want to save the variable values with the Dashboard?" & vbCrLf & "Selecting no will prompt the user when the Dashboard is opened.", "Run Time Variables", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                saveVariables = True
                            End If
                            Exit For
                        End If
                    Next
                End If

                ' Passing Me lets DisplaySEQUELobject attach the displayed object to this
                ' dashboard.
                DisplaySEQUELobject(newSEQUELobject, False, False, False, False, True, saveVariables, 0, 0, False, False, Nothing, False, Me, Nothing)
            End If

        ElseIf Timer.Filter = "ProcessGALRINOR" Then
            ' The name is handed over through a shared ParseParameters field before the processing
            ' call reads it.
            ParseParameters.galrinorFile = VPTtoLoad
            ParseParameters.processDashboardGALRINOR(Me)
        ElseIf Timer.Filter = "AddGauge" Then
            DebugPrint("DashboardTimer - AddGauge")
            Dim newGauge As New frmGauge
            newGauge.tmpDashboard = Me
            newGauge.GaugeDef = mvarGaugeDef
            ' The gauge form is shown before AddToDashboard so it has a window when the component
            ' adopts it.
            newGauge.Show()
            DebugPrint("DashboardTimer - Add Gauge To Dashboard")
            newGauge.AddToDashboard()
        ElseIf Timer.Filter = "ParseParms" Then
            Try
                ' Parse errors are only logged, and mvarParms is cleared in any case.
                ' parseparmscomplete is still called afterwards with whether ParseParameters is
                ' running a script.
                ParseParameters.ParseParms(mvarParms, False, Nothing, False, CType(dashboard.hwnd, Integer), Me, Nothing)

            Catch ex As Exception
                DebugPrint(String.Format("DashboardTimer error for {0}: {1}{2}{3}", Timer.Filter, mvarParms, vbCrLf, ex.Message))
            Finally
                mvarParms = ""
            End Try
            If ParseParameters.processingScript Then
                dashboard.parseparmscomplete(True)
            Else
                dashboard.parseparmscomplete(False)
            End If
        End If
        ActiveConnections.COMFormHwnd = 0
        CursorReset(False)
    End Sub
    Private Sub BogusTimer_Tick(ByRef Timer As XTimer) Handles BogusTimer.Tick
        ' Once the startup form is gone, polling stops after this tick, but this tick still runs
        ' its checks.
        If Not startupFormLoaded Then
            BogusTimer.Enabled = False
        End If
        Try
            If dashboard IsNot Nothing Then
                ' When the component reports closed, or cannot be read, the startup form is
                ' closed, polling stops and this wrapper is released.
                If dashboard.closed Then
                    If startupFormLoaded Then
                        frmStart.Close()
                    End If

                    BogusTimer.Enabled = False
                    Me.Close()
                End If
            Else
                If startupFormLoaded Then
                    frmStart.Close()
                End If

                BogusTimer.Enabled = False
                Me.Close()
            End If
        Catch ex As Exception
            If startupFormLoaded Then
                frmStart.Close()
            End If

            If BogusTimer IsNot Nothing Then BogusTimer.Enabled = False
            Me.Close()
        End Try

    End Sub
    Private Sub addGauge()
        DashboardTimer = New XTimer
        DashboardTimer.Filter = "AddGauge"
        ' Captures the current COMFormHwnd now, because Tick runs later and restores it from
        ' EventTarget.
        DashboardTimer.EventTarget = ActiveConnections.COMFormHwnd
        DashboardTimer.Interval = 10
        DashboardTimer.Enabled = True
    End Sub
    Public Sub gaugeValueRequested(ByVal gauge As frmGauge, ByVal keyType As ViewPointNetGauge.ValueRequestedKeyType, ByVal ValueKey As String, ByVal Value As String)
        ' Gauge requests are ignored while the dashboard is closing or closed. Or does not
        ' short-circuit, so the state is read twice.
        If dashboardState = dashboardStateEnum.closing Or dashboardState = dashboardStateEnum.closed Then
            Exit Sub
        End If
        dashboard.gaugevaluerequested(gauge, keyType, ValueKey, Value)
    End Sub
    Public Sub gaugeWizardFinished(ByVal Cancel As Boolean, ByVal formHandle As Integer)
        dashboard.gaugeWizardFinished(Cancel, formHandle)
    End Sub
    Public Sub gaugeMouseDown(ByVal formHandle As Integer, ByVal button As Short, ByVal x As Single, ByVal y As Single)
        dashboard.gaugeMouseDown(formHandle, button, x, y)
    End Sub
    Public Sub gaugeMouseMove(ByVal formHandle As Integer, ByVal button As Short, ByVal x As Single, ByVal y As Single)
        dashboard.gaugeMouseMove(formHandle, button, x, y)
    End Sub
    Public Sub gaugeMouseUp(ByVal formHandle As Integer, ByVal button As Short, ByVal x As Single, ByVal y As Single)
        dashboard.gaugeMouseUp(formHandle, button, x, y)
    End Sub
#End Region
#Region "Dashboard Wizard Methods"

    Public Property inDesignMode() As Boolean
        Get
            Try
                ' Any failure reading the component's designMode counts as not in design mode; the
                ' setter has no such guard.
                Return dashboard.designMode
            Catch ex As Exception
                Return False
            End Try

        End Get
        Set(ByVal value As Boolean)
            dashboard.designMode = value
        End Set
    End Property
    Public Sub addObject(ByRef Window As Form, ByVal hWnd As Integer, Optional ByVal Key As String = "", Optional ByVal order As Integer = 0, Optional ByVal loadOrder As Integer = 0)

        ' Named arguments are passed through to the late-bound addObject call.
        dashboard.addObject(Window:=Window, hWnd:=hWnd, Key:=Key, order:=order, loadOrder:=loadOrder)

    End Sub
    Public Sub removeObject(ByRef window As Form, Optional ByVal hWnd As Integer = 0)

        dashboard.removeObject(window, hWnd)
    End Sub
    Private Sub ShowShortCut(ByVal SystemName As String, ByVal LibraryName As String, ByVal ObjectName As String, ByRef ReturnAction As String)
        Dim shortCutForm As New frmShortCut
        ' The owner handle arrives as text in ReturnAction and is converted to Integer, so it must
        ' hold a number.
        Dim tmpHwnd As Integer = ReturnAction 'making sure that the value being passed into the proc is the pointer from the dashboard'
        ' Cleared so the caller gets an empty string back unless the form sets DashboardAction.
        ReturnAction = ""
        shortCutForm.DashboardMode = True
        shortCutForm.libName = LibraryName
        shortCutForm.sysName = SystemName
        shortCutForm.objName = ObjectName
        shortCutForm.ShowDialog(New WindowWrapper(tmpHwnd))
        If shortCutForm.DashboardAction <> "" Then
            ReturnAction = shortCutForm.DashboardAction
        End If
        shortCutForm.Dispose()
        shortCutForm = Nothing
        If tmpHwnd Then
            'when we show a window, and the parent is a Native window, we need activate the parent for mouse focus
            modViewPoint.SendMessage(tmpHwnd, WM_NCACTIVATE, -1, 0)
        End If
    End Sub
    Private Sub loadGALRINOR(ByVal galrinorName As String)
        VPTtoLoad = galrinorName 'we have to delay the processing because when we do the AddView, the view Bar size is increased which causes the dialog to re-layout
        DashboardTimer = New XTimer
        DashboardTimer.Filter = "ProcessGALRINOR"
        DashboardTimer.EventTarget = ActiveConnections.COMFormHwnd
        DashboardTimer.Interval = 10
        DashboardTimer.Enabled = True
        ' The 100 ms pause and DoEvents let queued window messages run before control returns to
        ' the caller.
        Sleep(100)
        Application.DoEvents()
    End Sub
    Public Sub showWindowLoadingError(ByVal strerr As String, ByVal Key As String)
        dashboard.showWindowLoadingError(strerr, Key)
    End Sub
    Public Sub showWindowLoading(ByVal strloc As String, ByVal Key As String)
        dashboard.showWindowLoading(strloc, Key)
    End Sub

    Public Sub addURL(Optional ByVal sURL As String = "", Optional ByVal windowLocation As String = "", Optional ByVal Key As String = "", Optional ByVal order As Integer = 0, Optional ByVal RefreshRate As Long = 0, Optional ByVal loadOrder As Integer = 0)

        dashboard.addURL(sURL, windowLocation, Key, order, RefreshRate, loadOrder)
    End Sub
    Public Sub addProgram(Optional ByVal sCmd As String = "", Optional windowLocation As String = "", Optional ByVal Key As String = "", Optional ByVal order As Integer = 0, Optional ByVal loadOrder As Integer = 0)

        dashboard.addProgram(sCmd, windowLocation, Key, order, loadOrder)
    End Sub
    Public Sub addExcel(Optional ByVal sCmd As String = "", Optional windowLocation As String = "", Optional ByVal Key As String = "", Optional ByVal order As Integer = 0, Optional ByVal loadOrder As Integer = 0)

        dashboard.addExcel(sCmd, windowLocation, Key, order, loadOrder)
    End Sub
    ''' <summary>
    ''' Shows the wait form but, unlike SetupnewDashboard, does not start BogusTimer.
    ''' </summary>
    Public Sub setupReadOnlyDashboard(Optional hideMaximize As Boolean = False)
        showFrmWait()
        dashboard.setupReadOnlyDashboard(hideMaximize)
    End Sub
    Public Sub adjustSize()
        dashboard.adjustSize()
    End Sub
    Public Sub setBackcolor(ByVal colorVal As String)
        dashboard.setBackcolor(colorVal)
    End Sub

    Public Property dashboardTitle() As String
        Get
            Return dashboard.dashboardTitle
        End Get
        Set(ByVal value As String)
            dashboard.dashboardTitle = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return dashboard.caption
        End Get
        Set(ByVal value As String)
            dashboard.caption = value
        End Set
    End Property

    Public Sub updateDashboardSize(Optional ByVal loading As Boolean = False)
        dashboard.updateDAshboardSize(loading)
    End Sub
    Public Sub showWindowLocations()
        dashboard.showWindowLocations()
    End Sub
    Public Sub showDashboard()
        showFrmWait()
        dashboard.showDashboard()
    End Sub


    ''' <summary>
    ''' With the defaults, empty strings are passed for the name and repository location.
    ''' </summary>
    Public Sub openDashboard(Optional ByVal galrinorToOpen As String = "", Optional ByVal RepositoryFilePath As String = "", Optional ByVal RepositoryFileName As String = "")
        showFrmWait()
        dashboard.openDashboard(galrinorToOpen, RepositoryFilePath, RepositoryFileName)
    End Sub
    ''' <summary>
    ''' The prompt object is handed to the component only after the GALRINOR has finished loading.
    ''' </summary>
    Public Sub doneLoadingGALRINOR()
        dashboard.doneLoadingGALRINOR()
        dashboard.promptObj = promptObj
    End Sub
    Public Sub SetWindowLoc(ByVal sLocStr As String)
        dashboard.SetWindowLoc(sLocStr)
    End Sub
    Public Sub SetWindowLoc(ByVal hWnd As Integer, ByVal sLocStr As String)
        ' This overload passes the location before the handle, the reverse of its own parameter
        ' order.
        dashboard.SetWindowLoc(sLocStr, hWnd)
    End Sub
    Public Sub loadControl(ByVal ctrlName As String)
        dashboard.loadcontrol(ctrlName)
    End Sub
    Public Sub dataChangedEvent(ByVal newVal As String)
        dashboard.dataChangedEvent(newVal)
    End Sub
    Public Sub viewSelectionChanged(ByVal newVal As String)
        dashboard.viewSelectionChanged(newVal)
    End Sub
    Public Sub saveWindowOrder(ByVal hWnd As Integer, ByVal Name As String, ByVal galrinorFile As String, Optional saveLoadOrder As Boolean = False)
        dashboard.saveWindowOrder(hWnd, Name, galrinorFile, saveLoadOrder)
    End Sub
    Public Function getWindowLocation(ByVal hWnd As Integer) As String
        getWindowLocation = dashboard.getwindowlocation(hWnd)
    End Function
    Private Sub parseDashboardParms(ByVal parms As String)
        ' Only the latest parameter string is kept; a second event before the tick replaces the
        ' first.
        mvarParms = parms
        DashboardTimer = New XTimer
        DashboardTimer.Filter = "ParseParms"
        DashboardTimer.Interval = 10
        DashboardTimer.Enabled = True
        Sleep(100)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Signature used to marshal PARSEPARMS onto the wait form's thread.
    ''' </summary>
    Private Delegate Sub parseDashboardParmsDelegate(ByVal parms As String)
    Public Sub Close()
        Try
            ' Clearing the WithEvents timers detaches their Tick handlers. Errors here are only
            ' logged, so the connection below is cleared in every case.
            dashboard = Nothing
            newSEQUELobject = Nothing
            DashboardTimer = Nothing
            BogusTimer = Nothing
            If startupFormLoaded Then
                frmStart.Close()
            End If
            If Not mvarfrmWait Is Nothing Then
                mvarfrmWait.Close()
            End If
        Catch ex As Exception
            DebugPrint(String.Format("cDashboard_Close error: {0}", ex.Message))
        End Try

        myConnection = Nothing
        ' Forces a garbage collection, then blocks the calling thread for one second.
        GC.Collect()
        Sleep(1000)
    End Sub

    Public Property galrinorFileName() As String
        Get
            Return dashboard.galrinorFileName
        End Get
        Set(ByVal value As String)
            dashboard.galrinorFileName = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Signature used to marshal CLOSING onto the wait form's thread.
    ''' </summary>
    Private Delegate Sub CloseDelegate()

    Private Sub RepromptAll()
        If promptObj Is Nothing Then
            MessageBox.Show("There are no variables in the dashboard.")
            Exit Sub
        End If

        ' Each current value is copied to RepromptValue and then blanked, so the prompt starts
        ' empty with the old value at hand. Views refresh only when ShowPrompt returns True.
        For Each this As SEQUELvariable In promptObj.SEQUELvariables
            With this
                .RepromptValue = .VariableValue
                .VariableValue = ""
            End With
        Next
        Dim tmpBool As Boolean = promptObj.SEQUELvariables.ShowPrompt(False, True, False, 0, True)
        If tmpBool Then
            dashboard.RefreshViewsAfterReprompt()
        End If
    End Sub
    Private Sub showFrmWait()
        ' A wait form that is still open is reused without being shown again; a disposed one is
        ' replaced.
        If mvarfrmWait Is Nothing OrElse mvarfrmWait.IsDisposed() Then
            mvarfrmWait = New frmWait()
            mvarfrmWait.Show()
        End If
    End Sub
    Public Sub PCDashboardDisplay(tmpObject As SEQUELobject, Optional ByVal designMode As Boolean = False)
        ' Does nothing while the dashboard is closing. The property setter is used so the
        ' component gets the connection before the read-only setup. For example, library LIB1 and
        ' name DASH1 open as "LIB1/DASH1".
        If dashboardState = dashboardStateEnum.closing Then Return

        showFrmWait()
        SEQUELconnection = tmpObject.SEQUELconnection
        setupReadOnlyDashboard()
        dashboard.openDashboard(tmpObject.ObjectLibrary & "/" & tmpObject.ObjectName, RepositoryFilePath:=tmpObject.RepositoryFilePath, RepositoryFileName:=tmpObject.RepositoryFileName)
        SaveRecent(tmpObject, 0, True)
    End Sub
    Public Sub PCDashboardOpen(ByRef con As SEQUELconnection, objName As String, objLibrary As String, RepositoryFileName As String, RepositoryFilePath As String)
        ' Does nothing while closing. RepositoryFilePath must not be Nothing, because its Length
        ' is read to choose between the plain call and the repository call.
        If dashboardState = dashboardStateEnum.closing Then Return

        showFrmWait()
        SEQUELconnection = con
        SetupnewDashboard()

        If RepositoryFilePath.Length = 0 Then
            dashboard.openDashboard(objLibrary & "/" & objName)
        Else
            dashboard.openDashboard(objLibrary & "/" & objName, RepositoryFilePath:=RepositoryFilePath, RepositoryFileName:=RepositoryFileName)
        End If
    End Sub
    Public Sub scriptCompleted(scriptName As String)
        ' Completion notices are dropped while the dashboard is closing.
        If dashboardState = dashboardStateEnum.closing Then Return

        dashboard.scriptCompleted(scriptName)
    End Sub
#Region "CONSTANTS"
    ''' <summary>
    ''' The data5 value that makes myConnection_designerEvent ignore an event.
    ''' </summary>
    Private Const FILTER_SCRIPT As String = "SCRIPT"
#End Region
End Class
