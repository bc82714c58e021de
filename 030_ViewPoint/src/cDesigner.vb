' Connects the application to a late-bound designer component created from the
' "SEQUEL_Design.designer" ProgID, and carries out the requests that designer raises back through
' the connection. Every public entry point first runs startSEQUELobjectDesigner or
' startSEQUELscriptDesigner. These create the designer once, push the global version and
' connection settings into it, and show the wait form. The call is then forwarded to the designer.
' Requests from the designer arrive as designerEvent callbacks named by a string, and
' designerEventHandler dispatches them. The wait form's thread doubles as the UI thread for
' Invoke, and DesignTimer defers some work until after the event has returned. editSEQUELobject
' blocks in a message-pumping loop until the GotAS400object handler sets OpenObjectType.
Imports System.Runtime.InteropServices
Imports SEQUEL.Data
Imports Microsoft.Win32

Public Class cDesigner
    ''' <summary>
    ''' Declared WithEvents, so each assignment detaches the designerEvent and GotAS400object
    ''' handlers from the previous connection and attaches them to the new one. Only events from the
    ''' most recently assigned connection reach this class.
    ''' </summary>
    Private WithEvents SEQUELobjectConnection As SEQUELconnection
    ''' <summary>
    ''' Held as Object, so every member used on it is resolved at run time. It is created on first
    ''' start and reused afterwards. The property wrappers below skip the call when it is Nothing.
    ''' </summary>
    Public ASCdsn As Object
    Private newSEQUELobject As SEQUELobject
    ''' <summary>
    ''' Replaced by a new XTimer each time work is deferred. DesignTimer_Tick picks the work to run
    ''' from the timer's Filter string.
    ''' </summary>
    Protected WithEvents DesignTimer As SEQUEL_Timer.XTimer
    ''' <summary>
    ''' An empty value means a subtype lookup is still pending. editSEQUELobject clears it and
    ''' waits, and InnerGotAS400object fills it with the found subtype or "NOTFOUND".
    ''' </summary>
    Private OpenObjectType As String

    ''' <summary>
    ''' Passed as the event target on GetAS400objects requests. InnerGotAS400object ignores replies
    ''' whose target differs, so only these requests can end the wait in editSEQUELobject.
    ''' </summary>
    Private eventKey As Integer = 10

    ''' <summary>
    ''' Besides showing progress, this form is the Control whose InvokeRequired/Invoke moves
    ''' designer events onto its UI thread. While it is Nothing, events are handled on whatever
    ''' thread raised them.
    ''' </summary>
    Private mvarfrmWait As frmWait
    ''' <summary>
    ''' designerEvent drops any event whose data5 equals this value.
    ''' </summary>
    Private Const FILTER_DASH As String = "DASH"

    ''' <summary>
    ''' These three fields keep the last PARSEPARMS arguments after the event. The "ParseParms"
    ''' branch of DesignTimer_Tick reads them and then empties the string.
    ''' </summary>
    Private asyncParmString As String
    Private asyncOptFile As Boolean
    Private asyncDrillObject As SEQUELobject

    Public WriteOnly Property IgnoreJobLogMsg() As String
        Set(ByVal Value As String)
            If ASCdsn IsNot Nothing Then
                ASCdsn.ignoreJobLogMsg_ = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Yields 0, the Short default, when no designer exists yet.
    ''' </summary>
    Public ReadOnly Property getMinWidth() As Short
        Get
            If ASCdsn IsNot Nothing Then getMinWidth = ASCdsn.getMinWidth
        End Get
    End Property

    Public WriteOnly Property rptTitle() As String
        Set(ByVal Value As String)
            ' This property records the title of the spooled file or report.
            If ASCdsn IsNot Nothing Then
                ASCdsn.rptTitle = Value
            End If
        End Set
    End Property

    Public WriteOnly Property rptLength() As Short
        Set(ByVal value As Short)
            ' This property records the total number of lines in the spooled file or Report.
            If ASCdsn IsNot Nothing Then
                ASCdsn.rptLength = value
            End If
        End Set
    End Property
    Public WriteOnly Property rptWidth() As Short
        Set(ByVal Value As Short)
            ' This property records the longest line in the spooled file or Report
            If ASCdsn IsNot Nothing Then
                ASCdsn.rptWidth = Value
            End If
        End Set
    End Property

    Public WriteOnly Property rptLPI() As Short
        Set(ByVal Value As Short)
            ' This property records the current report lines per inch of the spooled file or Report
            If ASCdsn IsNot Nothing Then
                ASCdsn.rptLPI = Value
            End If
        End Set
    End Property
    Public WriteOnly Property rptCPI() As Short
        Set(ByVal Value As Short)
            ' This property records the current report characters per inch (or font width) of the spooled file or Report
            If ASCdsn IsNot Nothing Then
                ASCdsn.rptCPI = Value
            End If
        End Set
    End Property

    Public WriteOnly Property reportChanged() As Boolean
        Set(ByVal Value As Boolean)
            ' This property is false when the Report Section is New and has not been explicitly changed.
            If ASCdsn IsNot Nothing Then
                ASCdsn.reportChanged = Value
            End If
        End Set
    End Property
    Public WriteOnly Property clientReportChanged() As Boolean
        Set(ByVal Value As Boolean)
            ' This property is true when the client Report Section has explicitly changed.
            If ASCdsn IsNot Nothing Then
                ASCdsn.clientReportChanged = Value
            End If
        End Set
    End Property

    Public WriteOnly Property tableChanged() As Boolean
        Set(ByVal Value As Boolean)
            ' This property is true when the Table Section has explicitly changed.
            If ASCdsn IsNot Nothing Then
                ASCdsn.tableChanged = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' showAttributes reads this after the attributes dialog closes to decide whether the object
    ''' must run using SQL. Get yields False while no designer exists.
    ''' </summary>
    Public Property changeFlagViewAttr() As Boolean
        Get
            If ASCdsn IsNot Nothing Then changeFlagViewAttr = ASCdsn.changeFlagViewAttr
        End Get
        Set(ByVal Value As Boolean)
            If ASCdsn IsNot Nothing Then
                ASCdsn.changeFlagViewAttr = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the property wrappers, this has no Nothing check, so a designer must already have
    ''' been started.
    ''' </summary>
    Public Sub changeServerSyntax(ByVal server As String, ByVal syntax As String)
        ' This method will update the Syntax of the server.
        ASCdsn.changeServerSyntax(server, syntax)
    End Sub

    ''' <summary>
    ''' Returns True only when the designer exists, has accepted the connection and the wait form is
    ''' showing. On any failure it has already told the user and logged, so callers just skip their
    ''' work.
    ''' </summary>
    Private Function startSEQUELobjectDesigner(ByRef Con As SEQUELconnection) As Boolean
        ' The Crystal runtime check comes before anything else, so no designer is created on a
        ' machine without it.
        If CrystalReportsNotInstalled() Then
            Call safeMsgBox("Unable to start the ViewPoint designer. Crystal Reports runtime files not found.", MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.StatusMsg)
            DebugPrint("startSEQUELobjectDesigner error: Crystal Reports runtime files not found.")
            Return False
        End If

        Dim retried As Boolean = False
        ' Rewires this class's event handlers to Con before the designer starts raising events
        ' through it.
        SEQUELobjectConnection = Con
        If ASCdsn Is Nothing Then
            Try
                ASCdsn = CreateObject("SEQUEL_Design.designer")
            Catch ex As Exception
                Call safeMsgBox("Unable to start the ViewPoint designer. Failed to create object.", MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                DebugPrint(String.Format("startSEQUELobjectDesigner error 1:{0}{1}", vbCrLf, ex.Message))
                Return False
            End Try
        End If
        ' The first late-bound call on the designer works as a probe. If the object cannot take a
        ' property, the start is abandoned here with ASCdsn left assigned.
        Try
            ASCdsn.CurrentVersion_ = CurrentVersion
        Catch ex As Exception
            Call safeMsgBox("Unable to start the ViewPoint designer. Failed to create object.", MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.StatusMsg)
            DebugPrint(String.Format("startSEQUELobjectDesigner error 2:{0}{1}", vbCrLf, ex.Message))
            Return False
        End Try

        ASCdsn.ParseLocal_ = True
        ASCdsn.CurrentVersion_ = CurrentVersion
        ASCdsn.gbClientAccessLevelOK_ = gbClientAccessLevelOK
        ASCdsn.ClientAccessVersion_ = ClientAccessVersion
        ' Set call back provider connection for host connection
        Try
            ASCdsn.CurrentConnection_ = Con
        Catch ex As Exception
            DebugPrint(String.Format("startSEQUELobjectDesigner failed to set CurrentConnection. Trying again. {0}{1}", vbCrLf, ex.Message))
            retried = True
        End Try

        If retried Then
            Try
                ASCdsn.CurrentConnection_ = Con
            Catch ex As Exception
                ShowProcessing(False, 0, 0)
                Call safeMsgBox("Unable to start the ViewPoint designer. Failed to establish host connection.", MsgBoxStyle.Critical, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                DebugPrint(String.Format("startSEQUELobjectDesigner error: {0}", ex))
                Return False
            End Try
        End If
        ASCdsn.appTaskVisible_ = appTaskVisible

        ' The result is set before showFrmWait. showFrmWait does nothing when a live wait form
        ' already exists.
        startSEQUELobjectDesigner = True
        showFrmWait()
    End Function
    ''' <summary>
    ''' Same set-up as startSEQUELobjectDesigner, except there is no Crystal check and no probe. A
    ''' failing CreateObject here propagates to the caller instead of returning False.
    ''' </summary>
    Private Function startSEQUELscriptDesigner(ByRef Con As SEQUELconnection) As Boolean
        If ASCdsn Is Nothing Then ASCdsn = CreateObject("SEQUEL_Design.designer")
        ASCdsn.ParseLocal_ = True
        ASCdsn.CurrentVersion_ = CurrentVersion
        ASCdsn.gbClientAccessLevelOK_ = gbClientAccessLevelOK
        ASCdsn.ClientAccessVersion_ = ClientAccessVersion

        Dim retried As Boolean = False
        ' Set call back provider connection for host connection
        Try
            ASCdsn.CurrentConnection_ = Con
        Catch ex As Exception
            DebugPrint(String.Format("startSEQUELobjectDesigner failed to set CurrentConnection. Trying again. {0}{1}", vbCrLf, ex.Message))
            retried = True
        End Try

        If retried Then
            Try
                ASCdsn.CurrentConnection_ = Con
            Catch ex As Exception
                ShowProcessing(False, 0, 0)
                Call safeMsgBox("Unable to start the ViewPoint designer. Failed to establish host connection.", MsgBoxStyle.Critical, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                DebugPrint(String.Format("startSEQUELobjectDesigner error: {0}", ex))
                Return False
            End Try
        End If
        ASCdsn.appTaskVisible_ = appTaskVisible

        startSEQUELscriptDesigner = True
        showFrmWait()
    End Function
    ''' <summary>
    ''' Returns Nothing while no designer exists.
    ''' </summary>
    Public Function dsnViewObj() As SEQUELobject
        ' This function will produce the Design object being manipulated by this design object.
        If ASCdsn IsNot Nothing Then dsnViewObj = ASCdsn.dsnViewObj
    End Function

    Public Sub showReport()
        If ASCdsn IsNot Nothing Then ASCdsn.showReport()
    End Sub

    Public Sub newSEQUELview(ByRef Con As SEQUELconnection, Optional ByRef templateObject As SEQUELobject = Nothing, Optional ByRef objType As SEQUELobject.ObjectTypeEnum = SEQUELobject.ObjectTypeEnum.View, _
                             Optional ByRef CalledFromExplorer As Boolean = True, _
                             Optional ByVal skipTemplateWizard As Boolean = False)
        SEQUELobjectConnection = Con
        ' The wait form is shown before the designer starts, so it is visible during creation. The
        ' second showFrmWait inside the start call then reuses it.
        showFrmWait()
        If startSEQUELobjectDesigner(Con) Then
            ' objType is passed only when there is no template. With a template, the designer
            ' receives the template instead of an object type.
            If templateObject Is Nothing Then
                ASCdsn.SetupNewView(Con, objType:=objType, CalledFromExplorer:=CalledFromExplorer, skipTemplateWizard:=skipTemplateWizard)
            Else
                ASCdsn.SetupNewView(Con, templateObject:=templateObject, CalledFromExplorer:=CalledFromExplorer, skiptemplatewizard:=skipTemplateWizard)
            End If
        End If
    End Sub


    Public Sub newSEQUELtable(ByRef Con As SEQUELconnection, Optional ByRef baseObject As SEQUELobject = Nothing)
        If startSEQUELobjectDesigner(Con) Then
            ASCdsn.SetupNewTable(Con, baseObject)
        End If
    End Sub
    Public Sub newSEQUELreport(ByRef Con As SEQUELconnection, Optional ByRef baseObject As SEQUELobject = Nothing)
        If startSEQUELobjectDesigner(Con) Then
            ASCdsn.SetupNewReport(Con, baseObject)
        End If
    End Sub
    Public Sub newSEQUELclientreport(ByRef Con As SEQUELconnection, Optional ByRef baseObject As SEQUELobject = Nothing)
        ' Only the user-based license uses the designer, and a named license opens Crystal
        ' directly. None, NotSet and unknown values do nothing and show no message.
        Select Case Con.ClientRWLicenseType
            Case ClientRWLicenseType.None
            Case ClientRWLicenseType.UserBased
                If startSEQUELobjectDesigner(Con) Then ASCdsn.SetupNewClientReport(Con, baseObject)
            Case ClientRWLicenseType.Named
                NewClientReportInCrystal(baseObject)
            Case ClientRWLicenseType.NotSet
            Case Else
        End Select
    End Sub
    Public Sub newSEQUELclientTable(ByRef Con As SEQUELconnection, Optional ByRef baseObject As SEQUELobject = Nothing)
        If startSEQUELobjectDesigner(Con) Then
            ASCdsn.SetupNewClientTable(Con, baseObject)
        End If
    End Sub
    ''' <summary>
    ''' Looks up the object's subtype on the host first, then sends it to the application editor,
    ''' the designer or Crystal depending on that subtype and the client report license.
    ''' </summary>
    Public Sub editSEQUELobject(ByRef edtSys As String, ByRef edtLib As String, ByRef edtObj As String, _
            Optional ByRef ckCurrentObject As Boolean = False, _
            Optional ByRef tmpObj As SEQUELobject = Nothing, Optional Underlying As Boolean = False)

        Dim Con As SEQUELconnection
        Dim repName As String
        Dim repFilePath As String
        Dim repFilename As String
        Dim Values As String

        ' If no connection can be obtained, the cursor is reset and nothing else happens.
        Con = ActiveConnections.Add(edtSys, "", "", "*SEQUEL")
        If Con Is Nothing Then CursorReset(True) : Exit Sub

        repName = ""
        repFilePath = ""
        repFilename = ""
        ' Repository details are taken from tmpObj when one is given. Only the final Case Else
        ' branch passes them to the designer.
        If tmpObj IsNot Nothing Then
            repName = tmpObj.RepositoryName
            repFilePath = tmpObj.RepositoryFilePath
            repFilename = tmpObj.RepositoryFileName
        End If
        SEQUELobjectConnection = Con
        ' OpenObjectType must be cleared before the request, because the loop below ends as soon
        ' as it is non-empty.
        OpenObjectType = ""
        SEQUELobjectConnection.GetAS400objects(edtLib, edtObj, "*USRSPC", "SQL*", eventKey)
        ' DoEvents lets the GotAS400object reply be processed and keeps the UI painting, but other
        ' UI events can also run during the wait. The loop has no timeout and exits only once
        ' InnerGotAS400object sets a value.
        Do While OpenObjectType.Length = 0
            Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        Loop
        Select Case OpenObjectType
            ' A missing object is only logged; the user sees no message.
            Case "NOTFOUND"
                Values = String.Format("cDesigner_editSEQUELobject: {0}/{1} not found on system {2}.", edtLib, edtObj, edtSys)
                DebugPrint(Values)
            Case "SQLAPP"
                Values = String.Format("cDesigner_editSEQUELobject SQLAPP: {0}/{1} on system {2}.",
                                       edtLib, edtObj, edtSys)
                DebugPrint(Values)
                ' Applications go to the application editor instead of the designer. The recent
                ' list is updated and the wait form closed afterwards.
                EditSEQUELapplication(Con, edtObj, edtLib)
                If tmpObj IsNot Nothing Then SaveRecent(tmpObj, 0, False)
                Close()
            Case "SQLRPTC"
                ' Underlying editing of a client report always goes to the designer and skips the
                ' license checks below.
                If Underlying Then
                    If startSEQUELobjectDesigner(Con) Then
                        showFrmWait()
                        Values = String.Format("cDesigner_editSEQUELobject: {0}/{1} on system {2}.", edtLib, edtObj, edtSys)
                        DebugPrint(Values)
                        ASCdsn.editSEQUELobject(edtSys, edtLib, edtObj, ckCurrentObject, Underlying)
                    End If
                Else
                    Dim ask As String = ""
                    ' An empty string from AllowClientReportDesign means design is allowed. Any
                    ' other text is the reason it is refused, and it is shown below.
                    ask = Con.AllowClientReportDesign
                    If ask.Length = 0 Then
                        Select Case Con.ClientRWLicenseType
                            Case ClientRWLicenseType.None
                                ask = String.Format("You are not authorized to design SEQUEL client reports on {0}!", Con.SystemName)
                            Case ClientRWLicenseType.UserBased
                                If startSEQUELobjectDesigner(Con) Then
                                    showFrmWait()
                                    Values = String.Format("cDesigner_editSEQUELobject: {0}/{1} on system {2}.", edtLib, edtObj, edtSys)
                                    DebugPrint(Values)
                                    ASCdsn.editSEQUELobject(edtSys, edtLib, edtObj, ckCurrentObject)
                                End If
                            Case ClientRWLicenseType.Named
                                'call routine to open report in Crystal designer
                                If tmpObj Is Nothing Then tmpObj = Con.SEQUELobjects.Add(edtLib, edtObj, SEQUELobject.ObjectTypeEnum.ClientReport)
                                If CheckRunTimeVariables(tmpObj) = False Then Exit Select
                                OpenClientReportInCrystal(tmpObj)
                            Case ClientRWLicenseType.NotSet
                        End Select
                    Else
                        Values = "You cannot edit a Client Report because " & ask
                        Call safeMsgBox(Values, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    End If
                End If
            ' Every other subtype opens in the designer, with the repository details gathered
            ' above.
            Case Else
                If startSEQUELobjectDesigner(Con) Then
                    showFrmWait()
                    Values = String.Format("cDesigner_editSEQUELobject: {0}/{1} on system {2}.", edtLib, edtObj, edtSys)
                    DebugPrint(Values)
                    ASCdsn.editSEQUELobject(edtSys, edtLib, edtObj, ckCurrentObject, Underlying, repName, repFilePath, repFilename)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' True means the script was handed to the designer, not that it has finished. It returns False
    ''' when no connection is available, the designer fails to start, a script is already running,
    ''' or an exception is thrown.
    ''' </summary>
    Public Function RunSequelScript(ByRef edtSys As String, ByRef edtLib As String, ByRef edtObj As String, ByRef scriptObj As SEQUELobject, Optional ByRef ckCurrentObject As Boolean = False) As Boolean
        Dim Con As SEQUELconnection
        Dim Values As String

        Try
            Con = ActiveConnections.Add(edtSys, "", "", "*SEQUEL")
            If Con Is Nothing Then CursorReset(True) : Return False

            SEQUELobjectConnection = Con

            If startSEQUELobjectDesigner(Con) Then
                ' Checked after the start call, so a busy designer still gets the start-up
                ' settings but does not receive a second script.
                If ASCdsn.scriptrunning Then Return False
                ASCdsn.RunSequelScript(edtSys, edtLib, edtObj, scriptObj, ckCurrentObject)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Values = String.Format("cDesigner_RunSequelScript error: {0}", ex)
            DebugPrint(Values)
            Return False
        End Try
    End Function

    Public Sub editSEQUELviewFromParseParms(ByRef obj As SEQUELobject)
        ' This method is called when "EDITVIEW=" is concatenated with a SEQUEL view in response to a START command from the Command parser.
        Dim Con As SEQUELconnection = obj.SEQUELconnection
        If startSEQUELobjectDesigner(Con) Then
            ' The standard start-up form is not needed because this method was called by a process that activates ViewPoint.
            showFrmWait()
            If startupFormLoaded Then frmStart.Close()
            ASCdsn.EditSequelObjectFromParse(obj)
        End If
    End Sub

    Public Sub editSEQUELscriptFromParseParms(ByRef obj As SEQUELobject)
        ' This method is called when "EDITSCRIPT=" is concatenated with a SEQUEL script in response to a START command from the Command parser.
        Dim Con As SEQUELconnection = obj.SEQUELconnection
        If startSEQUELscriptDesigner(Con) Then
            ' The standard start-up form is not needed because this method was called by a process that activates ViewPoint.
            showFrmWait()
            If startupFormLoaded Then frmStart.Close()
            ASCdsn.EditSequelScriptFromParse(obj)
        End If
    End Sub

    ''' <summary>
    ''' No Nothing check here, so a designer must already exist.
    ''' </summary>
    Public Sub UpdateAllFileBoxes(ByRef showFileFlags_ As Short, ByRef sortFileFlags_ As Short, ByRef FileQualifier_ As Short)
        'This method updates the file qualifier criteria, sort and show characteristics in the designer.
        ASCdsn.UpdateAllFileBoxes(showFileFlags_, sortFileFlags_, FileQualifier_)
    End Sub

    Public Sub updateFileQualifiers()
        If ASCdsn IsNot Nothing Then ASCdsn.updateFileQualifiers()
    End Sub

    ''' <summary>
    ''' No Nothing check here either.
    ''' </summary>
    Public Sub updateSQLfromObjAtr(ByRef obj As SEQUELobject, ByRef jtype As Short)
        ASCdsn.updateSQLfromObjAtr(obj, jtype)
    End Sub

    ''' <summary>
    ''' With no designer there is nothing open to check, so True is returned. Otherwise the
    ''' designer's own answer is passed back.
    ''' </summary>
    Public Function checkCurrentDesignObject() As Boolean
        If ASCdsn Is Nothing Then checkCurrentDesignObject = True : Exit Function
        checkCurrentDesignObject = ASCdsn.checkCurrentDesignObject()
    End Function

    Public Function checkCurrentDesignScript() As Boolean
        If ASCdsn Is Nothing Then
            checkCurrentDesignScript = True
        Else
            checkCurrentDesignScript = ASCdsn.checkCurrentDesignScript()
        End If
    End Function

    ''' <summary>
    ''' Uses the script start-up, which skips the Crystal runtime check.
    ''' </summary>
    Public Sub newSEQUELscript(ByRef Con As SEQUELconnection, ByVal IsScriptView As Boolean)
        SEQUELobjectConnection = Con
        If startSEQUELscriptDesigner(Con) Then
            ASCdsn.SetupNewscript(Con, IsScriptView)
        End If
    End Sub

    ''' <summary>
    ''' A Nothing or empty data5 short-circuits the test and passes. Only events tagged with
    ''' FILTER_DASH are dropped, before they are logged.
    ''' </summary>
    Private Sub SEQUELobjectConnection_designerEvent(ByRef eventName As String, ByRef COMFormHwnd As Integer, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object) Handles SEQUELobjectConnection.designerEvent

        'Cannot filter all of these dash events because the connection may be closing and nobody is listening.
        If String.IsNullOrEmpty(data5) OrElse Not (data5 = FILTER_DASH) Then
            DebugEvent("cDesigner_Connection_designerEvent", eventName, data1, data5)
            InnerSEQUELobjectConnectionDesignerEvent(eventName, data1, data2, data3, data4, data5)
        End If
    End Sub

    Private Sub InnerSEQUELobjectConnectionDesignerEvent(ByRef eventName As String, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object)

        designerEventHandler(eventName, data1, data2, data3, data4, data5, SEQUELobjectConnection)
    End Sub

    ''' <summary>
    ''' Dispatch ignores case because the name is upper-cased with the invariant culture. The common
    ''' pattern uses Invoke, which waits for the call, when the wait form exists and the event
    ''' arrived on another thread. Otherwise the work runs directly on the calling thread.
    ''' </summary>
    Private Sub designerEventHandler(ByRef eventName As String, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object, ByRef eventCon As SEQUELconnection)

        Select Case eventName.ToUpperInvariant
            Case "CURSORRESET"
                CursorReset(CBool(data1))
            Case "CURSORBUSY"
                CursorBusy()
            Case "CURSORRESETALL"
                CursorResetAll()
            Case "CURSORWAIT"
                CursorWait()
            Case "DEBUGPRINT"
                ' data1 is converted to String by late-bound assignment.
                Dim msg As String = data1
                DebugPrint(msg)

            Case "SHOWJOBLOGMESSAGE"
                'This has to be a blocking event in order to capture the interplay with Crystal Reports messaging
                InnerShowJobLogMessage(data1, data2, data3)
            Case "SHOWJOBLOG"
                Dim bool1 As Boolean
                Dim bool2 As Boolean
                Dim sarray As Object = Nothing
                ' bool1, bool2 and sarray are scratch values filled by InnerShowJobLog; they are
                ' not used after the call.
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ShowJobLogDelegate(AddressOf InnerShowJobLog), _
                                       data1, data2, data3, data4, bool1, bool2, sarray)
                    Exit Sub
                End If
                InnerShowJobLog(data1, data2, data3, data4, bool1, bool2, sarray)
            Case "WHEREPOP"
                WherePop()
            Case "WHEREPUSH"
                WherePush(CStr(data1))
            Case "SETWHAT"
                SetWhat(CStr(data1))
            Case "SHOWVARIABLEPROMPT"
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                ' The arguments go in an array so the ByRef results of the invoked call land in
                ' it. They are copied back into data4 and data5 so the designer sees them. The
                ' fifth slot carries COMFormHwnd, which InnerShowVariablePrompt passes on as the
                ' integer argument to ShowPrompt.
                Dim promptArgs() As Object = {data1, data2, data3, data4, ActiveConnections.COMFormHwnd}
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ShowVariablePromptDelegate(AddressOf InnerShowVariablePrompt), promptArgs)
                    data4 = promptArgs(3)
                    data5 = promptArgs(4)
                    Exit Sub
                End If
                InnerShowVariablePrompt(data1, data2, data3, data4, data5)
            Case "DISPLAYSEQUELOBJECT"
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New DisplaySEQUELObjectDelegate(AddressOf InnerDisplaySEQUELObject), _
                                        data1)
                    Exit Sub
                End If
                InnerDisplaySEQUELObject(data1)
            Case "PCSAVESEQUELOBJECT"
                ' The PC save, document, table and email outputs set gbFromDesign before running.
                ' The AS print and AS file outputs below leave it unchanged.
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New PCsaveSEQUELobjectDelegate(AddressOf PCsaveSEQUELobject), tmpObj, False, Nothing)
                Else
                    PCsaveSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "ASOUTDOCSEQUELOBJECT"
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ASoutDocSEQUELobjectDelegate(AddressOf ASoutDocSEQUELobject), tmpObj, False, Nothing)
                Else
                    ASoutDocSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "ASOUTTABLESEQUELOBJECT"
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ASoutTableSEQUELobjectDelegate(AddressOf ASoutTableSEQUELobject), tmpObj, False, Nothing)
                Else
                    ASoutTableSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "ASEMAILSEQUELOBJECT"
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ASemailSEQUELobjectDelegate(AddressOf ASemailSEQUELobject), tmpObj, False, Nothing)
                Else
                    ASemailSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "PCPRINTSEQUELOBJECT"
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    ' PC printing passes the COM form's handle where the other output actions pass
                    ' Nothing.
                    mvarfrmWait.Invoke(New PCprintSEQUELobjectDelegate(AddressOf PCprintSEQUELobject), tmpObj, False, ActiveConnections.COMFormHwnd)
                Else
                    PCprintSEQUELobject(tmpObj, False, ActiveConnections.COMFormHwnd)
                End If
            Case "ASPRINTSEQUELOBJECT"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ASprintSEQUELobjectDelegate(AddressOf ASprintSEQUELobject), tmpObj, False, Nothing)
                Else
                    ASprintSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "ASOUTFILESEQUELOBJECT"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ASoutFileSEQUELobjectDelegate(AddressOf ASoutFileSEQUELobject), tmpObj, False, Nothing)
                Else
                    ASoutFileSEQUELobject(tmpObj, False, Nothing)
                End If
            Case "PARSEPARMS"
                ' The arguments are stored in fields rather than locals, so they stay available to
                ' the timer-driven ParseParms branch after this event returns.
                asyncParmString = CType(data1, String)
                asyncOptFile = CType(data2, Boolean)
                asyncDrillObject = CType(data3, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ParseParameters.ParseParmsDelegate( _
                                       AddressOf ParseParameters.ParseParms), _
                                       asyncParmString, asyncOptFile, asyncDrillObject, False, ActiveConnections.COMFormHwnd, Nothing)
                Else
                    ParseParameters.ParseParms(asyncParmString, asyncOptFile, asyncDrillObject, False, ActiveConnections.COMFormHwnd, Nothing, Nothing)
                End If
            Case "SHOWSHELLERROR"
                ShowShellError(CInt(data1), CStr(data2))
            Case "COPYSEQUELOBJECT"
                CopySEQUELObject(CType(data1, SEQUELobject), CType(data2, SEQUELobject))
            Case "SHOWHELP"
                ShowHelp(CInt(data1))

            Case "SAVERECENT"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    ' BeginInvoke posts the call without waiting, so the designer thread is not
                    ' blocked while the recent list is saved.
                    mvarfrmWait.BeginInvoke(New SaveRecentDelegate(AddressOf SaveRecent), tmpObj, CType(data2, Short), CType(data3, Boolean))
                Else
                    ' Without a marshalling need, the save runs directly only on the thread named
                    ' "ViewPointMain"; other threads post it to the wait form.
                    If Threading.Thread.CurrentThread.Name = "ViewPointMain" Then
                        SaveRecent(tmpObj, CShort(data2), CBool(data3))
                    Else
                        mvarfrmWait.BeginInvoke(New SaveRecentDelegate(AddressOf SaveRecent), tmpObj, CType(data2, Short), CType(data3, Boolean))
                    End If
                End If
            Case "SHOWERRORMESSAGE"
                ShowErrorMessage(CType(data1, String), CStr(data2), Nothing, CBool(data3))
            Case "EDITLIBRARYLIST"
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New EditLibraryListDelegate(AddressOf InnerEditLibraryList), eventCon)
                Else
                    InnerEditLibraryList(eventCon)
                End If
            Case "EDITSEQUELAPPLICATION"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    ' Both calls are synchronous, so the recent list is updated only after the
                    ' application editor returns. data2 then decides whether the wait form is
                    ' closed.
                    mvarfrmWait.Invoke(New EditSEQUELapplicationDelegate(AddressOf EditSEQUELapplication), tmpObj.SEQUELconnection, tmpObj.ObjectName, tmpObj.ObjectLibrary)
                    mvarfrmWait.Invoke(New SaveRecentDelegate(AddressOf SaveRecent), tmpObj, 0, True)
                Else
                    EditSEQUELapplication(tmpObj.SEQUELconnection, tmpObj.ObjectName, tmpObj.ObjectLibrary)
                    SaveRecent(tmpObj, 0, True)
                End If
                If CBool(data2) Then
                    If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                        mvarfrmWait.BeginInvoke(New CloseDelegate(AddressOf Close))
                    Else
                        Close()
                    End If
                End If
            Case "DISPLAYSPOOLFILE"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New DisplaySpoolFileDelegate(AddressOf DisplaySpoolFile), tmpObj, CStr(data2))
                Else
                    DisplaySpoolFile(tmpObj, CStr(data2))
                End If
            Case "SHOWABOUT"
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New showAboutDelegate(AddressOf showAbout), eventCon, CStr(data1))
                Else
                    showAbout(eventCon, CStr(data1))
                End If
            Case "UPDATEOBJECTINEXPLORER"
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New updateObjectInExplorerDelegate(AddressOf updateObjectInExplorer), CStr(data1), CStr(data2), eventCon)
                Else
                    updateObjectInExplorer(CStr(data1), CStr(data2), eventCon)
                End If
            Case "SHOWDEFAULTS" 'Added in 11
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New ShowDefaultsDelegate(AddressOf InnerShowDefaults), eventCon)
                Else
                    InnerShowDefaults(eventCon)
                End If
            Case "SHOWATTRIBUTES" 'Updated in 11
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.Invoke(New showAttributesDelegate(AddressOf showAttributes), CType(data1, Short), CType(data2, Short), CType(data3, SEQUELobject))
                Else
                    showAttributes(CType(data1, Short), CType(data2, Short), CType(data3, SEQUELobject))
                End If
            Case "SHOWVIEWPOINTOPTIONS"
                ' The options dialog is not shown inside the event. The object and the current COM
                ' form handle are captured now and handed to DesignTimer_Tick about 10 ms later.
                gbFromDesign = True
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                newSEQUELobject = CType(data1, SEQUELobject)
                DesignTimer = New SEQUEL_Timer.XTimer
                DesignTimer.Filter = "ShowViewPointOptions"
                DesignTimer.EventTarget = ActiveConnections.COMFormHwnd
                DesignTimer.Interval = 10
                DesignTimer.Enabled = True
            Case "CLOSE" 'Updated in 11
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.BeginInvoke(New CloseDelegate(AddressOf Close))
                Else
                    Close()
                End If
            Case "UPDATESTATUS"
                ' Status text is applied only on the main thread; from any other thread the update
                ' is dropped.
                If Threading.Thread.CurrentThread.Name = "ViewPointMain" Then
                    If frmExplorer.isLoaded Then frmExplorer.UpdateStatus(CStr(data1))
                End If
            ' These names are accepted and ignored, so they do not reach the Unknown log below.
            Case "PROCESSDASHBOARDOBJECT", "SHOWSHORTCUT", "PROCESSVPT", "CLOSING"

            Case "SCRIPTEND" 'Added in 11
                ' The script flag is cleared and OLEDB details are saved for OLEDB objects. The
                ' wait form is closed only when the event came from another thread; on its own
                ' thread it stays open.
                gbScriptRunning = False
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                If tmpObj.OLEDB Then
                    Dim returnCode As RequestReturnCodes
                    tmpObj.saveOLEDBinfo(returnCode, data2)
                End If
                If mvarfrmWait IsNot Nothing AndAlso mvarfrmWait.InvokeRequired Then
                    mvarfrmWait.BeginInvoke(New CloseDelegate(AddressOf Close))
                End If
            Case "SCRIPTABEND"
                gbScriptRunning = False
            Case "NEWCLIENTREPORTINCRYSTAL"
                Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
                NewClientReportInCrystal(tmpObj)
            ' Unrecognised names are logged with data1 and data5 and otherwise ignored.
            Case Else
                DebugEvent("cDesigner_designerEventHandler", _
                    String.Format("{0}-Unknown", eventName), _
                        data1, data5)
        End Select
    End Sub
    ''' <summary>
    ''' The defaults dialog is modal and owned by the designer's window. Sending WM_NCACTIVATE with
    ''' a true wParam afterwards redraws that window's frame as active.
    ''' </summary>
    Private Sub InnerShowDefaults(ByRef eventCon As SEQUELconnection)
        frmDefault.dftConnection = eventCon
        frmDefault.ShowDialog(ActiveConnections.COMFormWindow)
        If ActiveConnections.COMFormHwnd <> 0 Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0&)
        End If
    End Sub
    Private Sub InnerEditLibraryList(ByRef eventCon As SEQUELconnection)
        frmLibl.ActiveConnection = eventCon
        frmLibl.ShowLibl()
        ' frmLibl.Cancel dropped the reference and made the form invisible.
        frmLibl.Dispose()
    End Sub
    ''' <summary>
    ''' data2 and data3 are converted to Booleans and data5 to an integer before being passed to
    ''' ShowPrompt. When ShowPrompt returns True, the updated data4 flag is handed back. Otherwise
    ''' data5 is overwritten with True for the designer to read.
    ''' </summary>
    Private Sub InnerShowVariablePrompt(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object)
        gbFromDesign = True
        Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)
        Dim bool4 As Boolean = CBool(data4)
        Dim tmpVar As SEQUELvariables = tmpObj.SEQUELvariables
        If tmpVar.ShowPrompt(CBool(data2), CBool(data3), bool4, CInt(data5), False) = True Then
            data4 = bool4
        Else
            data5 = True
        End If
    End Sub
    ''' <summary>
    ''' Display is deferred to DesignTimer instead of running inside the event. Unlike the options
    ''' branch, no EventTarget is set, and the Tick handler clears COMFormHwnd afterwards.
    ''' </summary>
    Private Sub InnerDisplaySEQUELObject(ByRef data1 As Object)

        gbFromDesign = True

        Dim tmpObj As SEQUELobject = CType(data1, SEQUELobject)

        newSEQUELobject = CType(data1, SEQUELobject)
        DesignTimer = New SEQUEL_Timer.XTimer
        DesignTimer.Filter = "ProcessDesignObject"
        DesignTimer.Interval = 10
        DesignTimer.Enabled = True


    End Sub
    Private Sub InnerShowJobLog(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object,
                                ByRef data4 As Object, ByRef bool1 As Boolean, ByRef bool2 As Boolean, ByRef sarray As Object)

        ' data1 must hold at least two tab-separated fields, which become the first two ShowJoblog
        ' arguments. Only the second character of data4 is examined, so it must be at least two
        ' characters long. For example, "FT" sets both flags to True.
        sarray = Split(data1, vbTab)
        If data4.ToString.Substring(1, 1) = "T" Then bool1 = True
        If data4.ToString.Substring(1, 1) = "T" Then bool2 = True
        frmJobLog.ShowJoblog(CStr(sarray(0)), CStr(sarray(1)), CShort(data2), bool1, Nothing, CStr(data3), bool2)
    End Sub

    Private Sub InnerShowJobLogMessage(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object)
        ShowJobLogMessage(CStr(data1), CStr(data2), CStr(data3), Nothing)
    End Sub


    ''' <summary>
    ''' activetab 2, 3 and 4 pick the table, report and client report tabs; any other value leaves
    ''' the dialog on its default tab. Print is hidden because the dialog is opened from the
    ''' designer.
    ''' </summary>
    Private Sub showAttributes(ByRef showtabs As Short, ByRef activetab As Short, ByRef obj As SEQUELobject)


        Dim frm As New frmObjAtr
        frm.atrViewObj = obj
        frm.showtabs = showtabs
        Select Case activetab
            Case 2
                frm.initialTab = "_tabTable"
            Case 3
                frm.initialTab = "_tabReport"
            Case 4
                frm.initialTab = "_tabClientReport"
            Case Else
                frm.initialTab = ""
        End Select
        frm.cmdPrint.Visible = False
        frm.ShowDialog(ActiveConnections.COMFormWindow)
        frm.Dispose()
        If ActiveConnections.COMFormHwnd <> 0 Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0&)
        End If
        ' The flag is read from the designer after the dialog. A change there makes the object run
        ' using SQL.
        If changeFlagViewAttr Then
            obj.RunUsingSQL = True
        End If

    End Sub
    ''' <summary>
    ''' SpoolData is fixed-width. After the first 10 characters are dropped, positions 1 to 10 are
    ''' the job, 11 to 20 the spooled file number, 26 to 51 the name and 52 to 55 the final number.
    ''' Positions 21 to 25 are not used. The parts are joined as job, name, number and final number,
    ''' then trimmed. Because SpoolData is ByRef, the caller's string is shortened too.
    ''' </summary>
    Private Sub DisplaySpoolFile(ByRef splObj As SEQUELobject, ByRef SpoolData As String)
        Dim frm As New frmSplFile
        frm.tmpViewObj = splObj
        frm.loadform()
        SpoolData = Mid(SpoolData, 11)
        ' Substring needs at least 10 characters to remain, while Mid returns shorter or empty
        ' text when the data runs out.
        Dim Job As String = SpoolData.Substring(0, 10)
        Dim SplfNum As String = Mid(SpoolData, 11, 10)
        Dim Name As String = Mid(SpoolData, 26, 26)
        Dim Nbr As String = Mid(SpoolData, 52, 4)
        Dim SplfName As String = Trim(Job & Name & SplfNum & Nbr)
        frm.DisplaySpoolFile(SplfName, False, frmSplFile.enumSpoolType.sqlDSPSPLF)
    End Sub

    ''' <summary>
    ''' A successful open of the runtime's key under HKEY_CLASSES_ROOT counts as installed. Only
    ''' when that open throws does the slower recursive search over the whole hive decide.
    ''' </summary>
    Private Shared Function CrystalReportsNotInstalled() As Boolean
        Try
            Registry.ClassesRoot.OpenSubKey("CrystalRuntime.Report.11", False)
            CrystalReportsNotInstalled = False
            Exit Function
        Catch ex As Exception

        End Try

        Dim regKeys = Microsoft.Win32.Registry.ClassesRoot
        If SearchRegKey("CrystalRuntime.Report.11", regKeys) Then
            CrystalReportsNotInstalled = False
            Exit Function
        End If
        CrystalReportsNotInstalled = True
    End Function
    ''' <summary>
    ''' Depth-first search for the text anywhere in a key's full name, using a case-sensitive match.
    ''' Subkeys that cannot be opened or read are skipped through the empty Catch, and the search
    ''' stops at the first match.
    ''' </summary>
    Private Shared Function SearchRegKey(ByVal text As String, ByVal key As RegistryKey) As Boolean
        If key.Name.IndexOf(text) > -1 Then SearchRegKey = True
        If Not SearchRegKey Then
            For Each sk As String In key.GetSubKeyNames ' Sub key
                Try
                    SearchRegKey = SearchRegKey(text, key.OpenSubKey(sk))
                    If SearchRegKey Then Exit For
                Catch
                End Try
            Next
        End If
    End Function
    ''' <summary>
    ''' Does nothing when no connection was supplied.
    ''' </summary>
    Private Sub showAbout(ByRef Con As SEQUELconnection, ByRef desc As String)
        If Con Is Nothing Then Exit Sub
        showAboutVP(Con, desc)

    End Sub
    ''' <summary>
    ''' Refreshes the explorer only when a library node is selected and both the system and the
    ''' library match the event, ignoring case. The request carries eventKey, so its replies also
    ''' pass InnerGotAS400object's filter.
    ''' </summary>
    Private Sub updateObjectInExplorer(ByRef objLib As String, ByRef objName As String, ByRef Con As SEQUELconnection)
        If frmExplorer.LibraryNode Is Nothing Then Exit Sub
        If StrComp(frmExplorer.existingSystems(frmExplorer.selExistingSystem), Con.SystemName, CompareMethod.Text) = 0 AndAlso _
          StrComp(objLib, frmExplorer.LibraryNode.Text, CompareMethod.Text) = 0 Then
            Con.GetAS400objects(objLib, objName, "*USRSPC", "SQL*", eventKey)
        End If
    End Sub
    Private Sub DesignTimer_Tick(ByRef Timer As SEQUEL_Timer.XTimer) Handles DesignTimer.Tick
        ' The timer is disabled first, so each scheduled piece of work runs once per timer.
        Timer.Enabled = False
        Select Case Timer.Filter
            Case "ProcessDesignObject"
                DisplaySEQUELobject(newSEQUELobject, False, False, False, False, False, False, 0, 0, True, False, Nothing, False, Nothing, Nothing)
                ActiveConnections.COMFormHwnd = 0
            Case "ShowViewPointOptions"
                ' COMFormHwnd is restored from the handle captured when the event arrived, so the
                ' options dialog is owned by the designer's window. It is cleared again
                ' afterwards, and the designer is told the dialog has closed.
                ActiveConnections.COMFormHwnd = Timer.EventTarget
                frmOptions.SystemName = newSEQUELobject.SEQUELconnection.SystemName
                frmOptions.ShowDialog(ActiveConnections.COMFormWindow)
                If ActiveConnections.COMFormHwnd <> 0 Then
                    SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0&)
                End If
                ActiveConnections.COMFormHwnd = 0
                ASCdsn.finishedShowingViewPointOptions()
            Case "ParseParms"
                ParseParameters.ParseParms(asyncParmString, asyncOptFile, asyncDrillObject, False, Timer.EventTarget, Nothing, Nothing)
                asyncParmString = ""
        End Select
    End Sub

    Private Sub SEQUELobjectConnection_GotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles SEQUELobjectConnection.GotAS400object
        ' Only the name, subtype and target are passed on; library, type and text are not used.
        InnerGotAS400object(ObjectName, ObjectSubtype, EventTarget)
    End Sub
    Private Delegate Sub GotAS400objectDelegate(ByRef ObjectName As String, ByRef ObjectSubtype As String, ByRef EventTarget As Integer)

    ''' <summary>
    ''' Replies arrive as one event per object with a non-empty name, then a terminating event with
    ''' an empty name. The static value keeps the last subtype seen until the terminator, then
    ''' publishes it or "NOTFOUND" and resets. For example, ("X","SQLRPTC") followed by ("","") sets
    ''' OpenObjectType to "SQLRPTC" and ends editSEQUELobject's wait.
    ''' </summary>
    Private Sub InnerGotAS400object(ByRef ObjectName As String, ByRef ObjectSubtype As String, ByRef EventTarget As Integer)
        ' This method records the subtype of the requested object once the object list has been returned.
        ' Check if this event is targeted at this object.
        Static foundSubtype As String
        If EventTarget <> eventKey Then Exit Sub
        If (Not String.IsNullOrEmpty(ObjectName)) Then
            foundSubtype = ObjectSubtype
            Exit Sub
        Else
            If (Not String.IsNullOrEmpty(foundSubtype)) Then
                OpenObjectType = foundSubtype
            Else
                OpenObjectType = "NOTFOUND"
            End If
            foundSubtype = ""
        End If
    End Sub


    ''' <summary>
    ''' Closes only the wait form; the designer object and the connection stay assigned.
    ''' </summary>
    Public Sub Close()
        If mvarfrmWait IsNot Nothing Then
            mvarfrmWait.Close()
        End If
        DebugPrint("cDesigner_Close")
    End Sub

    ''' <summary>
    ''' A wait form that was closed is disposed, so the next call creates and shows a new one.
    ''' Repeated calls while one is open do nothing.
    ''' </summary>
    Private Sub showFrmWait()
        If mvarfrmWait Is Nothing OrElse mvarfrmWait.IsDisposed Then
            mvarfrmWait = New frmWait
            mvarfrmWait.Show()
        End If
    End Sub
    ''' <summary>
    ''' Yields 0 while no designer exists.
    ''' </summary>
    Public ReadOnly Property designTab() As Short
        Get
            If ASCdsn IsNot Nothing Then designTab = ASCdsn.designTab
        End Get
    End Property

    Sub New()
        MyBase.New()
        DebugPrint("cDesigner_New")
    End Sub

    ''' <summary>
    ''' A new helper is created for each call and not kept afterwards.
    ''' </summary>
    Private Sub OpenClientReportInCrystal(ByVal tmpObj As SEQUELobject)
        Dim rwrtCrystal As New cDesignerClientReport
        rwrtCrystal.OpenReportInCrystal(tmpObj)
    End Sub

    Public Sub NewClientReportInCrystal(ByVal tmpObj As SEQUELobject)
        Dim rwrtCrystal As New cDesignerClientReport
        rwrtCrystal.NewReportInCrystal(tmpObj)
    End Sub

    ''' <summary>
    ''' These delegate types match the targets passed to Invoke and BeginInvoke above, including
    ''' their ByRef parameters, so the calls can be moved to the wait form's thread.
    ''' </summary>
    Private Delegate Sub CloseDelegate()
    Private Delegate Sub DisplaySEQUELObjectDelegate(ByRef data1 As Object)
    Private Delegate Sub DisplaySpoolFileDelegate(ByRef splObj As SEQUELobject, ByRef SpoolData As String)
    Private Delegate Sub EditLibraryListDelegate(ByRef eventCon As SEQUELconnection)
    Private Delegate Sub SEQUELobjectConnectionDesignerEventDelegate(ByRef eventName As String, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object)
    Private Delegate Sub ShowDefaultsDelegate(ByRef eventCon As SEQUELconnection)
    Private Delegate Sub ShowJobLogDelegate(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef bool1 As Boolean, ByRef bool2 As Boolean, ByRef sarray As Object)
    Private Delegate Sub ShowJobLogMessageDelegate(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object)
    Private Delegate Sub ShowVariablePromptDelegate(ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object)
    Private Delegate Sub showAboutDelegate(ByRef Con As SEQUELconnection, ByRef desc As String)
    Private Delegate Sub showAttributesDelegate(ByRef showtabs As Short, ByRef activetab As Short, ByRef obj As SEQUELobject)
    Private Delegate Sub updateObjectInExplorerDelegate(ByRef objLib As String, ByRef objName As String, ByRef Con As SEQUELconnection)

End Class
