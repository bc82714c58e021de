' Handlers here start the design of new objects for the active connection: client reports, client
' tables, host reports, applications, dashboards, scripts, tables and views. Most handlers follow
' the same order of steps. They check a popup-menu selection, ask the open designer whether its
' current object may be left, set the wait cursor, refresh and require ActiveConnection, and check
' the design permissions. They then either pass a suitable selected object straight to the shared
' objDesigner or ask the user how to start. The shared showingWizard flag is raised only while a
' designer call runs, and objDesigner and objSQLapp are created on first use and reused after
' that.
Imports DDActiveReports2
Imports SEQUEL.Data.DrillDown

Imports SEQUEL.WizardFramework
Imports SEQUEL.Data
Imports SEQUEL.TemplateWizard

Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Imports System.Data.Odbc
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SEQUEL.Dashboard
Imports CrystalDecisions.ReportSource
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Management

Imports SEQUEL.Common.Utilities



Partial Friend Class frmExplorer
    Inherits Form



    ''' <summary>
    ''' Declared WithEvents, so handlers in this class can bind to the wizard's events;
    ''' newSEQUELview puts a fresh wizard here each time it shows one.
    ''' </summary>
    Private WithEvents MyTemplateWizard As clsTemplateWizard



#Region "Insert Code"
    ''' <summary>
    ''' Either opens the client report designer on the selected table or view, or asks the user
    ''' whether to base the report on an existing view or table.
    ''' </summary>
    Public Sub newSEQUELclientreport()

        ' Repository mode skips selection validation. Other modes abort if the popup selection is
        ' not valid.
        If LastBand = "PopupMenu" AndAlso Not ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            If Not ValidateObjectSelection() Then
                Exit Sub
            End If
        End If

        If objDesigner IsNot Nothing Then
            ' A False result from the designer means its current object must not be left, so no
            ' new design starts.
            If Not objDesigner.checkCurrentDesignObject() Then
                Exit Sub
            End If
        End If

        CursorWait()

        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        ' An empty string means design is allowed; any other text is the reason. For example, a
        ' returned reason R produces the message "You cannot design a Client Report because R".
        Dim RestrictMsg As String = ActiveConnection.AllowClientReportDesign


        If RestrictMsg.Length > 0 Then
            Dim M As String = "You cannot design a Client Report because " + RestrictMsg
            CursorReset()
            safeMsgBox(M, vbExclamation, "",,, Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        Dim mView As SEQUELobject
        Dim MyResp As Short
        Dim MyFlg As Boolean


        ' A request that did not come from the popup menu skips the selected object and goes
        ' straight to the question below.
        If LastBand = "PopupMenu" Then

            If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then

                ' In repository mode the selected repository file name is passed on. Every other
                ' mode passes "new.vptreport" instead.
                mView = CreateSEQUELObject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)

            Else

                mView = CreateSEQUELObject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, "new.vptreport")


            End If

            If mView Is Nothing Then
                ShowJobLogMessage("Invalid SEQUEL object!", ActiveConnection.SystemName)
                CursorReset()
                Exit Sub
            Else
                ' Or evaluates both sides, so the licence is requested even when fbDesignAllowed
                ' is already False. Either failure blocks the design.
                If Not mView.GetClientReportLicense("MISSING") Or Not fbDesignAllowed Then
                    CursorReset()
                    safeMsgBox(String.Format("You are not authorized to design SEQUEL client reports on {0} at this time. A license is not available now.", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
                    Exit Sub

                End If

                ' Only a table or view is passed to the designer directly. Any other object type
                ' falls through to the question with MyFlg set.
                Select Case mView.ObjectReturnType

                    Case SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.View

                        If objDesigner Is Nothing Then objDesigner = New cDesigner()

                        showingWizard = True
                        ' showingWizard stays True only for the length of this designer call.
                        objDesigner.newSEQUELclientreport(ActiveConnection, mView)
                        showingWizard = False

                        Exit Sub

                    Case Else
                        MyFlg = True
                        ' The selected object is not a usable base, so the popup origin is cleared
                        ' before the user is asked.
                        LastBand = vbNullString

                End Select
            End If

        Else
            MyFlg = True
        End If

        CursorReset()

        If MyFlg Then

            MyResp = safeMsgBox("Do you want to base this report on an existing SEQUEL view or table?", vbQuestion + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "New SEQUEL Client Report", , , Enum_msgType.StatusMsg)


            ' Cancel ends the request, and Yes lets the user pick the base view through
            ' SelectDependentView. Every other answer starts a new view design aimed at a client
            ' report.
            Select Case MyResp
                Case vbCancel
                    CursorReset(False)
                    Exit Sub
                Case vbYes

                    SelectDependentView(SEQUELobject.ObjectTypeEnum.ClientReport)


                Case Else
                    ' A Named licence type cannot design the view inside the client report
                    ' designer. The user is sent to build and save a view first.
                    If ActiveConnection.ClientRWLicenseType = ClientRWLicenseType.Named Then
                        safeMsgBox("You must first create and save a View, then click File|New|SEQUEL Client Report to initiate the Client Report design.", vbInformation, "New SEQUEL Client Report", , , Enum_msgType.StatusMsg)
                        ' newSEQUELview runs its own connection and permission checks before any
                        ' view is designed.
                        newSEQUELview()
                    Else
                        If objDesigner Is Nothing Then objDesigner = New cDesigner()

                        showingWizard = True
                        ' The designer's view design is told that its target is a client report.
                        objDesigner.newSEQUELview(ActiveConnection, , SEQUELobject.ObjectTypeEnum.ClientReport, True, False)
                        showingWizard = False

                        Exit Sub

                    End If
            End Select

        End If

        CursorReset(False)

    End Sub

    ''' <summary>
    ''' Works like newSEQUELclientreport, except that only a view is accepted as the base. It also
    ''' needs design permission and a minimum host version rather than a client report licence.
    ''' </summary>
    Public Sub newSEQUELclientTable()

        If LastBand = "PopupMenu" Then

            If Not ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
                If Not ValidateObjectSelection() Then
                    Exit Sub
                End If
            End If


        End If

        If objDesigner IsNot Nothing Then
            If Not objDesigner.checkCurrentDesignObject() Then
                Exit Sub
            End If
        End If

        CursorWait()

        CheckActiveConnection()

        Dim MyResp As Short
        Dim MyFlg As Boolean


        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If


        ' Here design permission alone is enough. No licence or restriction message is checked.
        If Not fbDesignAllowed Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL client tables on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If


        ' Versions are compared as strings, one character at a time. For example, "08.05.000400"
        ' ranks above "08.05.000313", so it passes, while "08.05.000300" fails.
        If ActiveConnection.SEQUELVersion < "08.05.000313" Then
            CursorReset()
            safeMsgBox(String.Format("You must have SEQUEL version 8.05.000313 or greater to create a client table on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.WarningMsg)
            Exit Sub
        End If


        If LastBand = "PopupMenu" Then

            Dim mTbl As SEQUELobject = CreateSEQUELObject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
            If mTbl Is Nothing Then
                ShowJobLogMessage("Invalid SEQUEL object!", ActiveConnection.SystemName)
                CursorReset()
                Exit Sub
            Else
                ' A selected view is used directly as the client table's base. A table or any
                ' other type leads to the question instead.
                Select Case mTbl.ObjectReturnType

                    Case SEQUELobject.ObjectTypeEnum.View

                        If objDesigner Is Nothing Then objDesigner = New cDesigner()
                        showingWizard = True
                        objDesigner.newSEQUELclientTable(ActiveConnection, mTbl)
                        showingWizard = False

                        Exit Sub

                    Case Else
                        MyFlg = True
                        LastBand = vbNullString

                End Select
            End If

        Else
            MyFlg = True
        End If


        CursorReset()

        If MyFlg Then

            MyResp = safeMsgBox("Do you want to base this client table on an existing SEQUEL view?", vbQuestion + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "New SEQUEL Client Table", , , Enum_msgType.StatusMsg)


            Select Case MyResp
                Case vbCancel
                    CursorReset(False)
                    Exit Sub
                Case vbYes

                    ' The user picks a view, and ClientTable tells SelectDependentView what is
                    ' being built from it.
                    SelectDependentView(SEQUELobject.ObjectTypeEnum.ClientTable)

                Case Else

                    If objDesigner Is Nothing Then objDesigner = New cDesigner()
                    showingWizard = True
                    ' With no existing view, a new view design is started with a client table as
                    ' its target.
                    objDesigner.newSEQUELview(ActiveConnection, , SEQUELobject.ObjectTypeEnum.ClientTable, True, False)
                    showingWizard = False
                    Exit Sub

            End Select

        End If

        CursorReset(False)

    End Sub


    ''' <summary>
    ''' Starts a host report from a selected table or view, or after asking the user. The client
    ''' access level is checked before any selection or connection work.
    ''' </summary>
    Public Sub newSEQUELreport()

        If Not gbClientAccessLevelOK Then
            ' Without the client access level the user only sees the access message, and nothing
            ' else runs.
            ShowClientAccessADOmsg()
            Exit Sub
        End If


        If LastBand = "PopupMenu" Then

            If Not ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
                If Not ValidateObjectSelection() Then
                    Exit Sub
                End If
            End If


        End If

        If objDesigner IsNot Nothing Then
            If Not objDesigner.checkCurrentDesignObject() Then
                Exit Sub
            End If
        End If

        CursorWait()

        CheckActiveConnection()

        Dim MyResp As Short
        Dim MyFlg As Boolean


        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If


        ' Design needs both AllowRW on the connection and fbDesignAllowed.
        If Not ActiveConnection.AllowRW Or Not fbDesignAllowed Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL reports on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        If LastBand = "PopupMenu" Then

            Dim mView As SEQUELobject

            mView = CreateSEQUELObject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
            ' Unlike the client report path, a Nothing object here ends the request silently,
            ' without a job log message.
            If mView Is Nothing Then
                CursorReset()
                Exit Sub
            Else

                Select Case mView.ObjectReturnType

                    Case SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.View

                        If objDesigner Is Nothing Then objDesigner = New cDesigner()
                        showingWizard = True
                        objDesigner.newSEQUELreport(ActiveConnection, mView)
                        showingWizard = False

                        Exit Sub

                    Case Else
                        MyFlg = True
                        LastBand = vbNullString

                End Select
            End If

        Else
            MyFlg = True
        End If

        CursorReset()

        If MyFlg Then

            MyResp = safeMsgBox("Do you want to base this report on an existing SEQUEL view or table?", vbQuestion + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "New SEQUEL Report", , , Enum_msgType.StatusMsg)


            ' Cancel returns at once, which is fine because the cursor was already reset above.
            Select Case MyResp
                Case vbCancel
                    Exit Sub
                Case vbYes

                    SelectDependentView(SEQUELobject.ObjectTypeEnum.HostReport)

                Case Else

                    If objDesigner Is Nothing Then objDesigner = New cDesigner()
                    showingWizard = True
                    objDesigner.newSEQUELview(ActiveConnection, , SEQUELobject.ObjectTypeEnum.HostReport, True, False)
                    showingWizard = False


            End Select

        End If

    End Sub

    ''' <summary>
    ''' Only one application is designed at a time. If the current one cannot simply be left, the
    ''' user must answer Yes to go on.
    ''' </summary>
    Public Sub NewSEQUELapp()


        If objSQLapp IsNot Nothing Then
            If Not objSQLapp.checkCurrentDesignObject() Then
                CursorReset()
                Dim result As MsgBoxResult = MsgBox("You can only design one SEQUEL application at a time. Do you want to close the current application?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "New SEQUEL application")
                ' No or Cancel keeps the current application. On Yes, the existing objSQLapp
                ' instance is reused below, because it is only created when Nothing.
                If result <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If

        CheckActiveConnection()

        CursorWait()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        ' Application design needs both the design and the script permissions.
        If Not (fbDesignAllowed = True) Or Not fbAllowScript = True Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL applications on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        ' This is a string comparison meaning "at least 08.04.000288". For example, "08.04.000288"
        ' and "08.05.000001" pass, while "08.04.000100" fails.
        If Not (ActiveConnection.SEQUELVersion > "08.04.000288" OrElse ActiveConnection.SEQUELVersion = "08.04.000288") Then
            CursorReset()
            safeMsgBox(String.Format("Application design requires SEQUEL version 08.04.000288 or higher. {0} has version {1}.", ActiveConnection.SystemName, ActiveConnection.SEQUELVersion), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        If objSQLapp Is Nothing Then objSQLapp = New cSQLapp()
        ' newSQLapp is called on the existing instance when one exists, or on the one just
        ' created.
        objSQLapp.newSQLapp(ActiveConnection)

        CursorReset(False)

    End Sub

    ''' <summary>
    ''' Builds a dashboard of the classic kind. A new cDashboard is created on each call and given
    ''' the active connection before setup.
    ''' </summary>
    Public Sub NewSEQUELdashboardClassic()


        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        If Not fbDesignAllowed Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL dashboards on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        Dim objSQLdash As cDashboard = Nothing
        objSQLdash = New cDashboard

        ' If the new instance reports the closing state, the user is told to wait and nothing is
        ' set up.
        If objSQLdash.dashboardState = cDashboard.dashboardStateEnum.closing Then
            MessageBox.Show("The last dashboard has not finished closing.  Please wait a moment and try again.", "ViewPoint", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The connection must be assigned before SetupnewDashboard runs.
        objSQLdash.SEQUELconnection = ActiveConnection
        objSQLdash.SetupnewDashboard()

    End Sub

    ''' <summary>
    ''' UseLegacyDashboards routes the whole request to the classic path. Otherwise a
    ''' SequelDashboard is built from the active connection.
    ''' </summary>
    Public Sub NewSEQUELdashboard()


        If UseLegacyDashboards() Then
            NewSEQUELdashboardClassic()
            Exit Sub
        End If

        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        If Not fbDesignAllowed Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL dashboards on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        Dim objSQLdash = New SequelDashboard(ActiveConnection)
        objSQLdash.NewDashboard()

    End Sub

    ''' <summary>
    ''' Starts a script design, or a script view when IsScriptView is True. A script view needs a
    ''' newer host version.
    ''' </summary>
    Public Sub newSEQUELscript(Optional ByVal IsScriptView As Boolean = False)

        ' Any run-time error below jumps to ErrorHandler. There the cursor is reset and the error
        ' number and text are written with DebugPrint, and the error is not raised again.
        On Error GoTo ErrorHandler

        If objDesigner IsNot Nothing Then
            ' Scripts are checked with checkCurrentDesignScript, not with
            ' checkCurrentDesignObject.
            If Not objDesigner.checkCurrentDesignScript() Then
                Exit Sub
            End If
        End If

        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        If Not (fbDesignAllowed = True) Or Not (fbAllowScript = True) Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL scripts on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        ' The wait cursor is not set yet at this point, so this exit has no cursor to reset. For
        ' example, "10.25.000999" is below "10.26.000000" as a string, so it is refused.
        If IsScriptView AndAlso ActiveConnection.SEQUELVersion < "10.26.000000" Then
            safeMsgBox(String.Format("You must have SEQUEL version 10.26.000000 or greater to create a script view on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.WarningMsg)
            Exit Sub
        End If

        CursorWait()

        If objDesigner Is Nothing Then
            objDesigner = New cDesigner()
        End If
        objDesigner.newSEQUELscript(ActiveConnection, IsScriptView)

        ' Without this exit the normal path would fall through into the error handler.
        Exit Sub

ErrorHandler:
        CursorReset(False)
        DebugPrint(String.Format("frmExplorer_newSEQUELscript error: {0} {1}", Err.Number, Err.Description))

    End Sub

#End Region

#Region " Create CPS "
    ''' <summary>
    ''' Starts a host table design. A selected view becomes the base, or else the user is asked
    ''' whether to use an existing view or design a new one.
    ''' </summary>
    Public Sub newSEQUELtable()

        If LastBand = "PopupMenu" AndAlso Not ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            If Not ValidateObjectSelection() Then
                Exit Sub
            End If
        End If

        If objDesigner IsNot Nothing Then
            If Not objDesigner.checkCurrentDesignObject() Then
                Exit Sub
            End If
        End If

        Dim MyResp As DialogResult

        CursorWait()

        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset()
            Exit Sub
        End If

        Dim MyFlg As Boolean
        ' Both AllowTBL on the connection and fbDesignAllowed are required.
        If Not (ActiveConnection.AllowTBL = True) Or Not fbDesignAllowed = True Then
            CursorReset()
            safeMsgBox(String.Format("You are not authorized to design SEQUEL tables on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If


        If LastBand = "PopupMenu" Then

            Dim mTbl As SEQUELobject = CreateSEQUELObject(existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
            If mTbl Is Nothing Then
                CursorReset()
                Exit Sub


            Else

                ' This choice tests objectType, while the report handlers test ObjectReturnType.
                Select Case mTbl.objectType

                    Case SEQUELobject.ObjectTypeEnum.View
                        ' The view's library and name are taken from the library box and the
                        ' selected name before the object goes to the designer.
                        mTbl.ViewLibrary = cboLibrary.Text
                        mTbl.viewName = _SelObjName

                        If objDesigner Is Nothing Then objDesigner = New cDesigner()
                        showingWizard = True
                        objDesigner.newSEQUELtable(ActiveConnection, mTbl)
                        showingWizard = False


                        Exit Sub

                    Case Else
                        MyFlg = True
                        LastBand = vbNullString

                End Select
            End If

        Else
            MyFlg = True
        End If


        CursorReset()

        If MyFlg Then

            ' The question is a Yes/No/Cancel box. Yes picks an existing view, and any answer
            ' other than Yes or Cancel starts a new view design aimed at a table.
            MyResp = safeMessageBox("Do you want to base this table on an existing SEQUEL view?", MessageBoxButtons.YesNoCancel, "New SEQUEL Table", , , MessageBoxIcon.Question)

            Select Case MyResp
                Case vbCancel
                    Exit Sub

                Case vbYes

                    SelectDependentView(SEQUELobject.ObjectTypeEnum.Table)

                Case Else

                    If objDesigner Is Nothing Then objDesigner = New cDesigner()
                    showingWizard = True
                    objDesigner.newSEQUELview(ActiveConnection, , SEQUELobject.ObjectTypeEnum.Table, True, False)
                    showingWizard = False

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Starts a view design, either directly in the designer or through the template wizard when
    ''' the connection names a default template library.
    ''' </summary>
    Public Sub newSEQUELview(Optional SkipTemplateWizard As Boolean = False)

        If objDesigner IsNot Nothing Then
            If Not objDesigner.checkCurrentDesignObject() Then
                Exit Sub
            End If
        End If

        CheckActiveConnection()

        CursorWait()

        If ActiveConnection Is Nothing Then
            ' CursorReset is called with True on these early exits, while the other handlers call
            ' it with no argument.
            CursorReset(True)
            Exit Sub
        End If


        If Not (fbDesignAllowed = True) Then
            CursorReset(True)
            safeMsgBox(String.Format("You are not authorized to design SEQUEL views on {0}!", ActiveConnection.SystemName), vbExclamation, "", , , Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        If objDesigner Is Nothing Then objDesigner = New cDesigner()

        ' Or evaluates every part. If DftTemplateLib is "*NONE" or empty, or SkipTemplateWizard is
        ' True, the template wizard is skipped and the designer opens at once. For example, a
        ' library name such as "TPLLIB" with SkipTemplateWizard False leads on to the wizard.
        If (ActiveConnection.DftTemplateLib = "*NONE" Or ActiveConnection.DftTemplateLib = "") Or SkipTemplateWizard Then
            showingWizard = True
            objDesigner.newSEQUELview(ActiveConnection, , SEQUELobject.ObjectTypeEnum.View, True, True)
            showingWizard = False
            Exit Sub
        End If

        ' A new wizard replaces any earlier one held in MyTemplateWizard. It is given the active
        ' connection, no base object and this form's font.
        MyTemplateWizard = New clsTemplateWizard()
        With MyTemplateWizard
            .SequelConnection = ActiveConnection
            ' In repository mode templates are browsed from the repository folder "/_Templates".
            If .SequelConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository Then
                .SequelConnection.SwsRepository.CurrentFolder = "/_Templates"
            End If
            ' No base object is given, so the wizard starts without one.
            .BaseSequelObject = Nothing
            .Font = Me.Font
            ' After Show, no result from the wizard is read here.
            .Show()
        End With


    End Sub

#End Region


End Class
