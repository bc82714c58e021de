' Wraps a late-bound SEQUEL_AppBldr.SQLApp object to create, open or show properties of an app,
' with a wait form shown meanwhile. The connection's sqlAppDesignerEvent carries requests back
' from that designer, and the handler routes them to the methods here. DisplayObject validates an
' object, keeps it in newSEQUELobject and starts a 10 ms timer whose tick passes it to
' DisplaySEQUELobject. objectUpdated can request a fresh object listing, and the GotAS400object
' replies are moved onto the explorer's thread and filtered by eventKey. Close releases the shared
' state and closes the wait form.
Option Strict Off
Option Explicit On
Public Class cSQLapp
    ''' <summary>
    ''' Created by showFrmWait and closed by Close. The sqlAppEnd handler also uses it to reach the
    ''' UI thread.
    ''' </summary>
    Private mvarfrmWait As frmWait
    ''' <summary>
    ''' WithEvents lets the designer and object-list events from this connection reach the handlers
    ''' below. Setting the field to Nothing in Close unhooks them.
    ''' </summary>
    Private WithEvents myConnection As SEQUEL.Data.SEQUELconnection
    ''' <summary>
    ''' Declared as Object, so every member call on it is resolved at run time, which Option Strict
    ''' Off allows.
    ''' </summary>
    Public SQLapp As Object
    ''' <summary>
    ''' Holds the object DisplayObject prepared until DesignTimer_Tick hands it to
    ''' DisplaySEQUELobject.
    ''' </summary>
    Private newSEQUELobject As SEQUEL.Data.SEQUELobject
	
	Protected WithEvents DesignTimer As SEQUEL_Timer.XTimer
	''' <summary>
	''' Passed to GetAS400objects and compared in InnerGotAS400object, so only replies to this
	''' class's own requests update the explorer list.
	''' </summary>
	Private eventKey As Integer
    ''' <summary>
    ''' Signatures used with Invoke and BeginInvoke to run these routines on a form's thread.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef objectName As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)
    Private Delegate Sub CloseDelegate()
    Public Sub New()
		eventKey = 20
    End Sub
    ''' <summary>
    ''' The connection is stored before the designer starts, so events it raises are already hooked
    ''' to this instance.
    ''' </summary>
    Public Sub newSQLapp(ByRef Con As SEQUEL.Data.SEQUELconnection)
        myConnection = Con

        SQLapp = CreateObject("SEQUEL_AppBldr.SQLApp")
        Call showFrmWait()
        Call SQLapp.newSQLapp(myConnection, gbDebugLogging)
    End Sub
    ''' <summary>
    ''' Opens an existing app by name and library in the designer.
    ''' </summary>
    Public Sub editSQLapp(ByRef Con As SEQUEL.Data.SEQUELconnection, ByVal objName As String, ByVal objLibrary As String)
        Try
            myConnection = Con

            SQLapp = CreateObject("SEQUEL_AppBldr.SQLApp")
            Call showFrmWait()
            Call SQLapp.OpenSQLApp(Con, objName, objLibrary, gbDebugLogging)
        Catch ex As Exception
            Call DebugPrint("Error in editSQLapp")
            Call DebugPrint(ex.Message)
            ' Close runs before the error is shown, so the wait form does not stay open behind the
            ' message.
            Call Close()
            Call ShowErrorMessage(ex.Message, Con.SystemName)
        End Try
    End Sub
    Public Sub ShowSQLappProperties(ByRef Con As SEQUEL.Data.SEQUELconnection, ByRef obj As SEQUEL.Data.SEQUELobject)
        myConnection = Con

        Call showFrmWait()
        SQLapp = CreateObject("SEQUEL_AppBldr.SQLApp")


        Call SQLapp.ShowSQLappProperties(Con, obj.ObjectLibrary, obj.ObjectName)
        ' Close runs as soon as the designer call returns, releasing the designer object and
        ' closing the wait form.
        Call Close()

    End Sub

    ''' <summary>
    ''' Dispatches designer requests by eventType, and any other value is ignored. The parameters
    ''' are reused: for sqlAppDisplayAbout LibraryName is the description text, for
    ''' sqlAppShowErrorMessage it is the message, and for SHOWHELP it is a help id written as text.
    ''' </summary>
    Private Sub myConnection_sqlAppDesignerEvent(ByRef eventType As String, ByRef LibraryName As String, ByRef ObjectName As String, ByRef optionFileName As String) Handles myConnection.sqlAppDesignerEvent
        Select Case eventType
            Case "sqlAppDisplayView"
                Call DebugPrint("sqlAppEvent - sqlAppDisplayView " & LibraryName & "/" & ObjectName)
                Call DisplayObject(LibraryName, ObjectName, optionFileName)
            Case "sqlAppObjectUpdated"
                Call DebugPrint("sqlAppEvent - sqlAppObjectUpdated " & LibraryName & "/" & ObjectName)
                objectUpdated(LibraryName, ObjectName)
            Case "sqlAppEnd"
                Call DebugPrint("sqlAppEvent - sqlAppEnd")
                ' The event may arrive off the UI thread, so Close is queued onto the wait form's
                ' thread. If there is no wait form, Close runs directly.
                If Not mvarfrmWait Is Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.BeginInvoke(New CloseDelegate(AddressOf Close))
                Else
                    Call Close()
                End If
            Case "sqlAppDisplayProperties"
                Call DebugPrint("sqlAppEvent - sqlAppDisplayProperties " & LibraryName & "/" & ObjectName)
                Call showAttributes(LibraryName, ObjectName)
            Case "sqlAppDisplayAbout"
                frmAbout.txtDescription.Text = LibraryName
                Call frmAbout.ShowDialog(ActiveConnections.COMFormWindow)
                ' Sending WM_NCACTIVATE with a true wParam redraws the COM form's caption as
                ' active once the About dialog closes.
                If ActiveConnections.COMFormHwnd <> 0 Then Call SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0&)
            Case "sqlAppShowErrorMessage"
                Call ShowErrorMessage(LibraryName, myConnection.SystemName)
            Case "SHOWHELP"
                Call ShowHelp(CInt(LibraryName))
        End Select
    End Sub
    ''' <summary>
    ''' Builds the object and shows it in a property window. It then pumps messages until that
    ''' window unloads, so the caller waits as if the window were modal.
    ''' </summary>
    Public Sub showAttributes(ByRef LibraryName As String, ByRef objectName As String)
        Dim obj As SEQUEL.Data.SEQUELobject
        Dim browseFrm As frmObjAtr

        obj = CreateSEQUELobject(myConnection.SystemName, LibraryName, objectName, Nothing, "", "", "")

        If obj Is Nothing Then
            MsgBox("Unable to display the properties for " & LibraryName & "/" & objectName, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Call CursorWait()
        browseFrm = New frmObjAtr
        browseFrm.atrViewObj = obj
        browseFrm.mbExplorerAttributes = True
        ' The start tab depends on the object type. For example, Table opens tab 0 and any type
        ' not listed opens tab 1.
        Select Case obj.ObjectType
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
                browseFrm.showtabs = 4 'File Ops
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View
                browseFrm.showtabs = 4 'File Ops
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
                browseFrm.showtabs = 2 'Data
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
                browseFrm.showtabs = 0 'Description
            Case Else
                browseFrm.showtabs = 1
        End Select
        Call browseFrm.Show()
        Call browseFrm.setupNoChange()
        Call browseFrm.BringToFront()
        ' Sleep keeps the wait from spinning the CPU, and DoEvents keeps the property window
        ' responsive.
        Do While browseFrm.isLoaded
            Call Sleep(10)
            Call Application.DoEvents()
        Loop
        browseFrm = Nothing
    End Sub
    ''' <summary>
    ''' Checks that the object exists as a *USRSPC, builds it, and rejects client reports when the
    ''' connection gives a reason. It then applies an optional option file and defers the display to
    ''' the timer. Any runtime error goes to ErrorHandler, which resets the cursor and reports it.
    ''' </summary>
    Public Sub DisplayObject(ByRef LibraryName As String, ByRef objectName As String, ByRef optionFileName As String)
        Dim s As Object
        On Error GoTo ErrorHandler

        CursorWait()

        'Check for object first
        If Not ObjectExists(myConnection, objectName, LibraryName, "*USRSPC") Then
            CursorReset(True)
            safeMsgBox("SEQUEL object " & LibraryName & "/" & objectName & " not found on system " & myConnection.SystemName & "." & vbCrLf, MsgBoxStyle.Exclamation, "Object Not Found", Nothing, Nothing, Enum_msgType.WarningMsg)
            Exit Sub
        End If

        newSEQUELobject = modDesignCommon.CreateSEQUELobject(myConnection.SystemName, LibraryName, objectName)
        If (newSEQUELobject Is Nothing) Then
            GoTo ExitProc
        End If

        If newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport Then
            Dim sReportClientError As String
            sReportClientError = newSEQUELobject.SEQUELconnection.AllowClientReport
            If sReportClientError <> "" Then
                safeMsgBox("You may not choose client report because " & sReportClientError, MsgBoxStyle.Exclamation, "Client Report Option", Nothing, Nothing, Enum_msgType.WarningMsg)
                GoTo ExitProc
            End If
        End If
        ' The expected format is library:file:member. For example, "LIB:FILE:MBR" splits into
        ' three parts (UBound 2) and sets all three properties. Any other number of parts leaves
        ' the option file unset.
        If Len(optionFileName) > 0 Then
            s = Split(optionFileName, ":")
            If UBound(s) = 2 Then
                newSEQUELobject.OptFileLibrary = s(0)
                newSEQUELobject.OptFileName = s(1)
                newSEQUELobject.OptFileMember = s(2)
            End If
        End If

        ' The display is not run here. The timer makes it happen on a later tick, after
        ' DisplayObject has returned.
        If CheckRunTimeVariables(newSEQUELobject, "DisplaySEQUELobject") Then
            CursorWait()
            gbFromDesign = False
            ' The object takes the designer's current app definition before it is displayed.
            newSEQUELobject.AppDefinition = SQLapp.AppDefinition
            DesignTimer = New SEQUEL_Timer.XTimerClass
            DesignTimer.Filter = "ProcessDesignObject"
            DesignTimer.Interval = 10
            DesignTimer.Enabled = True
        End If
' Both the success path and the early exits pass through here, so the cursor is always reset.
ExitProc:
        CursorReset(False)

        Exit Sub

ErrorHandler:
        CursorReset(False)
        Call ShowErrorMessage(Err.Description, myConnection.SystemName)
    End Sub

    ''' <summary>
    ''' The timer is disabled before the display runs, so each armed timer shows the object only
    ''' once.
    ''' </summary>
    Private Sub DesignTimer_Tick(ByRef Timer As SEQUEL_Timer.XTimer) Handles DesignTimer.Tick
        If Timer.Filter = "ProcessDesignObject" Then
            Timer.Enabled = False
            Call DisplaySEQUELobject(newSEQUELobject)
        End If
    End Sub
    ''' <summary>
    ''' Records the updated object in the recent list, then refreshes its explorer row when that row
    ''' is in view.
    ''' </summary>
    Public Sub objectUpdated(ByRef LibraryName As String, ByRef objectName As String)
        Dim obj As SEQUEL.Data.SEQUELobject
        obj = CreateSEQUELobject(myConnection.SystemName, LibraryName, objectName)

        Call SaveRecent(obj)

        ' A refresh is requested only when the explorer is loaded, a library node is selected, and
        ' both the system and the library match the updated object, compared without regard to
        ' case.
        If frmExplorer.isLoaded AndAlso Not frmExplorer.LibraryNode Is Nothing AndAlso StrComp(frmExplorer.existingSystems(frmExplorer.selExistingSystem), myConnection.SystemName, CompareMethod.Text) = 0 AndAlso StrComp(LibraryName, frmExplorer.LibraryNode.Text, CompareMethod.Text) = 0 Then
            ' The request is tagged with eventKey, and its results come back through
            ' myConnection_GotAS400object.
            Call myConnection.GetAS400objects(LibraryName, objectName, "*USRSPC", "SQL*", eventKey)
        End If
    End Sub
    ''' <summary>
    ''' library and ObjectType are not forwarded. The work is moved onto the explorer's thread when
    ''' the event arrives from another thread.
    ''' </summary>
    Private Sub myConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles myConnection.GotAS400object
        If frmExplorer.InvokeRequired Then
            frmExplorer.Invoke(New GotAS400objectDelegate(AddressOf Me.InnerGotAS400object), objectName, ObjectSubtype, ObjectText, EventTarget)
        Else
            Call InnerGotAS400object(objectName, ObjectSubtype, ObjectText, EventTarget)
        End If
    End Sub

    Private Sub InnerGotAS400object(ByRef objectName As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)
        ' Skips replies to other requests (a different EventTarget) and replies with an empty
        ' name.
        If (EventTarget <> eventKey) Or (objectName = "") Then Exit Sub
        With frmExplorer
            Dim lvwItem As ListViewItem
            Dim foundItem As ListViewItem = Nothing
            ' Looks for an existing row by name, ignoring case. If none matches, a new row is
            ' added below.
            For Each lvwItem In .lvwObjects.Items
                If StrComp(lvwItem.Text, objectName, CompareMethod.Text) = 0 Then
                    foundItem = lvwItem
                    Exit For
                End If
            Next lvwItem
            lvwItem = foundItem

            If lvwItem Is Nothing Then lvwItem = .lvwObjects.Items.Add(objectName)

            If Not lvwItem Is Nothing Then
                With lvwItem
                    ' The plain and P-suffixed subtypes map to the same image. For example, both
                    ' SQLTBLV and SQLTBLVP give image 9, and unknown subtypes fall back to 3.
                    Select Case ObjectSubtype
                        Case "SQLVIEW", "SQLVIEWP"
                            .ImageIndex = 3
                        Case "SQLVIEWM", "SQLVIEWMP"
                            .ImageIndex = 3
                        Case "SQLTBLV", "SQLTBLVP"
                            .ImageIndex = 9
                        Case "SQLTBLC", "SQLTBLCP"
                            .ImageIndex = 14
                        Case "SQLRPT"
                            .ImageIndex = 8
                        Case "SQLRPTC"
                            .ImageIndex = 10
                        Case "SQLSCRIPT", "SQLSCRIPTP"
                            .ImageIndex = 7
                        Case "SQLSCRV", "SQLSCRVP"
                            .ImageIndex = 7
                        Case "SQLAPP"
                            .ImageIndex = 11
                        Case Else
                            .ImageIndex = 3
                    End Select
                    ' A row just added by name has only its own text as subitem 0. In that case
                    ' columns 1 to 17 are appended. An existing row has those columns already and
                    ' is overwritten, so each row ends with 18 subitems.
                    If .SubItems.Count <= 1 Then
                        Call .SubItems.Add(ObjectSubtype)
                        Call .SubItems.Add(ObjectText)
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                        Call .SubItems.Add(" ")
                    Else
                        .SubItems(1).Text = ObjectSubtype
                        .SubItems(2).Text = ObjectText
                        .SubItems(3).Text = " "
                        .SubItems(4).Text = " "
                        .SubItems(5).Text = " "
                        .SubItems(6).Text = " "
                        .SubItems(7).Text = " "
                        .SubItems(8).Text = " "
                        .SubItems(9).Text = " "
                        .SubItems(10).Text = " "
                        .SubItems(11).Text = " "
                        .SubItems(12).Text = " "
                        .SubItems(13).Text = " "
                        .SubItems(14).Text = " "
                        .SubItems(15).Text = " "
                        .SubItems(16).Text = " "
                        .SubItems(17).Text = " "
                    End If
                End With
            End If
        End With
        Call frmExplorer.CheckExtendedObjectInfo(False, False)
    End Sub
    ''' <summary>
    ''' Returns True only when no designer object is currently held.
    ''' </summary>
    Public Function checkCurrentDesignObject() As Boolean
        If SQLapp Is Nothing Then
            checkCurrentDesignObject = True
        Else
            checkCurrentDesignObject = False
        End If

    End Function
    ''' <summary>
    ''' Clearing the WithEvents fields detaches their handlers, so a later connection event or timer
    ''' tick no longer reaches this instance.
    ''' </summary>
    Public Sub Close()
        'Get rid of Timer if we got here before timer executed
        myConnection = Nothing
        SQLapp = Nothing
        newSEQUELobject = Nothing
        DesignTimer = Nothing
        If Not mvarfrmWait Is Nothing Then
            Call mvarfrmWait.Close()
        End If
        ' Forces a collection after the references are released.
        Call GC.Collect()
    End Sub
    ''' <summary>
    ''' Reuses the current wait form unless there is none or Close has disposed it. In either of
    ''' those cases a new one is created and shown.
    ''' </summary>
    Private Sub showFrmWait()
        If (mvarfrmWait Is Nothing) OrElse mvarfrmWait.IsDisposed Then
            mvarfrmWait = New frmWait
            mvarfrmWait.Show()
        End If
    End Sub
End Class
