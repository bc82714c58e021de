' Shows and edits the attributes of one object in a tabbed dialog whose visible tabs depend on the
' object, its connection and a tab bit value. Load marks each tab page by setting its Tag to True
' or False. It fills the option lists, calls a loader for each kept tab, renders the formatted SQL
' and finally removes every page whose Tag is not True. The KeyPress handlers pass keys through
' AllowWholeNumbersOnly. The Validating handlers clamp report values, but only while the report
' tab is selected. On close, the form deletes its temporary file, detaches the overlay event and
' resets the shared flags.
Option Strict Off
Option Explicit On

Imports SEQUEL.Business
Imports SEQUEL.Data
Imports ViewPoint.modCommon

Partial Friend Class frmObjAtr
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Decides which tab pages survive and fills them. Later Tag assignments override earlier ones,
	''' so the order of these checks matters. Control arrays must be loaded first because the
	''' handlers and loaders index into them.
	''' </summary>
	Private Sub frmObjAtr_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

		Dim strTitle As String = ""
		Dim intNum As Short

		Dim intTabCount As Short
		Dim strInitialTab As String = ""
        Dim tabPage As System.Windows.Forms.TabPage

        ' Added for WM-502.
		' Load Controls into Array
        LoadControlArrays()

        ' WM-301
        ' Make all tabs configurable
        ' -----------------------------------------------------------------------------------------------
        ' Set the Tag = True for all internal tabs where connected control(s) visibility is governed by
        ' register / unregister console. By default, the tabs tag is NULL. So during run time internal
        ' tab visibility is false by default. Their visibility is resolved based on license components.

        For Each tabPage In tabAttributes.TabPages
            ' Only these pages are switched on up front. Every other page keeps a Nothing Tag
            ' unless a later check sets it, and Nothing compares equal to False in the final
            ' removal loop.
            Select Case tabPage.Name
                Case "_tabSQL", "_tabObject", "tabRemarks"
                    tabPage.Tag = True
            End Select
        Next

        CanMakeChanges = True
        ' When no object is attached, atrConnection keeps whatever value it already held.
        If Not atrViewObj Is Nothing Then
            atrConnection = atrViewObj.SEQUELconnection
        End If

        pPDFFlag = False

        ' induvidual control handling based on version and config flags
        If atrConnection.SEQUELVersion > "08.05.000168" Then
            ' The version strings are compared as text, so the overlay tab is offered only when
            ' the connection's version sorts after this value.
            tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = True
        Else
            tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = False
        End If

        ' With extended text enabled these boxes accept up to 128 characters. _txtText_4 is
        ' widened only for a Named client license.
        If atrConnection.UseExtendedText = True Then
            _txtText_0.MaxLength = 128
            _txtText_2.MaxLength = 128
            If atrViewObj.SEQUELconnection.ClientRWLicenseType = ClientRWLicenseType.Named Then _txtText_4.MaxLength = 128
            _txtText_5.MaxLength = 128
        End If
        ' WM-1022
        If atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Then
            ' Scripts and dashboards never keep the SQL tab, even though it was switched on above.
            tabAttributes.TabPages.Item("_tabSQL").Tag = False
        ElseIf atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.Dashboard Then
            tabAttributes.TabPages.Item("_tabSQL").Tag = False
        End If

        Dim intShowTabs As Short
        ' showtabs is decoded as bit values: 4 selects the report or client-report tab, 2 the
        ' table tab and 1 the view tab. Each matched value is subtracted before the next test. For
        ' example, 6 enables the report tab and then the table tab, and the table tab becomes the
        ' initial choice because it is assigned later.
        intShowTabs = showtabs

        If atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
            If intShowTabs >= 4 Then
                ' WM-301
                ' Replaced the "True" condition with the tab visibility based on 
                ' Report tabs visibility based on "Server 4 - Reporting" license status
                tabAttributes.TabPages.Item("_tabClientReport").Tag = True
                strInitialTab = "_tabClientReport"
                intShowTabs = intShowTabs - 4
            End If
        Else
            ' For objects other than client reports, the report tab also gets its CPI and LPI
            ' choices.
            If intShowTabs >= 4 Then
                cboFormCPI.Items.Add("5")
                cboFormCPI.Items.Add("10")
                cboFormCPI.Items.Add("12")
                cboFormCPI.Items.Add("15")
                cboFormCPI.Items.Add("16.7")
                cboFormCPI.Items.Add("18")
                cboFormCPI.Items.Add("20")

                cboFormLPI.Items.Add("4")
                cboFormLPI.Items.Add("6")
                cboFormLPI.Items.Add("8")
                cboFormLPI.Items.Add("9")

                ' WM-301
                ' Replaced the "False" condition with the tab visibility based on 
                ' Report tabs visibility based on "Server 4 - Reporting" license status
                tabAttributes.TabPages.Item("_tabReport").Tag = True
                strInitialTab = "_tabReport"

                ' Index 1 preselects "10" CPI and "6" LPI.
                cboFormCPI.SelectedIndex = 1
                cboFormLPI.SelectedIndex = 1

                intShowTabs = intShowTabs - 4
            End If
        End If

        If intShowTabs >= 2 Then
            tabAttributes.TabPages.Item("_tabTable").Tag = True
            strInitialTab = "_tabTable"
            intShowTabs = intShowTabs - 2
        End If

        If intShowTabs >= 1 Then
            tabAttributes.TabPages.Item("_tabView").Tag = True
            strInitialTab = "_tabView"
            intShowTabs = intShowTabs - 1
        End If

        ' A script always enables its own tab and makes it the initial tab, overriding any tab
        ' chosen from the bit value.
        If atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Then
            tabAttributes.TabPages.Item("_tabScript").Tag = True
            strInitialTab = "_tabScript"
        End If

        strTitle = strTitle & atrViewObj.ObjectSystem

        ' A non-empty initialTab from the caller wins over every tab chosen above.
        If initialTab <> "" Then
            strInitialTab = initialTab
        End If

        If strInitialTab <> "" Then
            tabAttributes.SelectTab(strInitialTab)
        End If

        ' The title is built as system, then either "/Untitled" or "/library/name", then a suffix
        ' for the type. For example, system S1, library L, name N and type 4 give "S1/L/N - Table
        ' Properties".
        If Len(atrViewObj.ObjectName) = 0 Then
            strTitle = strTitle & "/Untitled"
        Else
            strTitle = strTitle & "/" & atrViewObj.ObjectLibrary
            strTitle = strTitle & "/" & atrViewObj.ObjectName
        End If

        ' Object types are matched by number here. Several branches also hide the overlay or
        ' remarks tab, and this overrides the version check above.
        Select Case atrViewObj.ObjectType
            Case 2
                strTitle = strTitle & " - Report Properties"
            Case 5
                strTitle = strTitle & " - Report Properties"
                tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = False
            Case 4
                strTitle = strTitle & " - Table Properties"
            Case 7
                tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = False 'Client Some Day!
                tabAttributes.TabPages.Item("_tabRemarks").Tag = False
                strTitle = strTitle & " - Client Table Properties"
                ' The table tab is reused for this type and only its caption changes.
                tabAttributes.TabPages.Item("_tabTable").Text = "Client Table"


            Case 3 'Script
                strTitle = strTitle & " - Script Properties"
                tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = False
            Case 8 'Dashboard
                strTitle = strTitle & " - Dashboard Properties"
                tabAttributes.TabPages.Item("_tabPDFoverlay").Tag = False
                tabAttributes.TabPages.Item("_tabDashboard").Tag = True
            Case Else
                strTitle = strTitle & " - View Properties"
        End Select

        Text = strTitle

        ' The option lists are filled only when the view tab survives, before LoadViewAttributes
        ' selects values from them.
        If CBool(tabAttributes.TabPages.Item("_tabView").Tag) Then
            With cboOpt
                .Items.Add("*TOTAL")
                .Items.Add("*FIRSTIO")
                .Items.Add("*MINWAIT")
                .Items.Add("*FINISH")
            End With
            With cboALWCPY
                .Items.Add("*IFRQD")
                .Items.Add("*YES")
                .Items.Add("*NO")
            End With

            'Unique Key
            With cboUNIQUE
                .Items.Add("*NONE")
                .Items.Add("*ALL ")
            End With
            ' The unique key list is *NONE, *ALL and then the numbers 1 to intTabCount-1. When the
            ' upper bound is 1 or less, 121 is used, which gives 120 numeric entries.
            intTabCount = CShort(modCommon.safeUbound(atrViewObj.SQLclauseArray(7)))
            If intTabCount <= 1 Then intTabCount = 121

            For intNum = 1 To intTabCount - 1
                cboUNIQUE.Items.Add(CStr(intNum))
            Next intNum

            ' When SQLclause(6) has text, a zero key disables the list. A non-zero key leaves it
            ' enabled, shows it in red and raises showUniqueUnionMsg.
            If Len(atrViewObj.SQLclause(6)) > 0 Then
                Select Case atrViewObj.ExecUniqueKey
                    Case Is = 0
                        cboUNIQUE.Enabled = False
                    Case Else
                        cboUNIQUE.Enabled = True
                        cboUNIQUE.ForeColor = System.Drawing.Color.Red
                        showUniqueUnionMsg = True
                End Select
            End If
            ' Values map to indexes as -1 to *ALL (index 1), 0 to *NONE (index 0) and n to index
            ' n+1, which holds the text n. For example, key 3 selects index 4, "3". A key past the
            ' end of the list falls back to *ALL.
            Select Case atrViewObj.ExecUniqueKey
                Case Is = -1
                    cboUNIQUE.SelectedIndex = 1
                Case Is = 0
                    cboUNIQUE.SelectedIndex = 0
                Case Else
                    If (atrViewObj.ExecUniqueKey + 1) <= (cboUNIQUE.Items.Count - 1) Then
                        cboUNIQUE.SelectedIndex = atrViewObj.ExecUniqueKey + 1
                    Else
                        cboUNIQUE.SelectedIndex = 1
                    End If
            End Select
            With cboJTYPE
                .Items.Add("*INNER  ")
                .Items.Add("*PARTOUT")
                .Items.Add("*ONLYDFT")
            End With

            With cboJORDER
                .Items.Add("*ANY ")
                .Items.Add("*FILE")
            End With
            With cboDATFMT
                .Items.Add("*JOB  ")
                .Items.Add("*USA  ")
                .Items.Add("*ISO  ")
                .Items.Add("*EUR  ")
                .Items.Add("*JIS  ")
                .Items.Add("*MDY  ")
                .Items.Add("*YMD  ")
                .Items.Add("*DMY  ")
                .Items.Add("*JUL  ")
                .Items.Add("*JL1  ")
                .Items.Add("*FIELD")
            End With
            With cboDATSEP
                .Items.Add("*JOB  ")
                .Items.Add("*SLASH")
                .Items.Add("*PERIOD")
                .Items.Add("*COMMA")
                .Items.Add("*HYPHEN")
                .Items.Add("*BLANK")
                .Items.Add("*NONE ")
            End With
            With cboTIMFMT
                .Items.Add("*JOB  ")
                .Items.Add("*USA  ")
                .Items.Add("*ISO  ")
                .Items.Add("*EUR  ")
                .Items.Add("*JIS  ")
                .Items.Add("*HMS  ")
                .Items.Add("*FIELD")
            End With
            With cboTIMSEP
                .Items.Add("*JOB  ")
                .Items.Add("*COLON")
                .Items.Add("*PERIOD")
                .Items.Add("*COMMA")
                .Items.Add("*BLANK")
                .Items.Add("*NONE ")
            End With
            LoadViewAttributes()
        End If

        If CBool(tabAttributes.TabPages.Item("_tabTable").Tag) Then
            LoadTableAttributes()
        End If

        If CBool(tabAttributes.TabPages.Item("_tabClientReport").Tag) Then
            LoadClientReportAttributes()
        End If

        If CBool(tabAttributes.TabPages.Item("_tabReport").Tag) Then
            LoadReportAttributes()
        End If

        If CBool(tabAttributes.TabPages.Item("_tabScript").Tag) Then
            LoadScriptAttributes()
        End If

        If CBool(tabAttributes.TabPages.Item("_tabDashboard").Tag) Then
            LoadDashboardAttributes()
        End If

        ' The variables tab is added only when the object carries at least one variable.
        If atrViewObj.SEQUELvariables.count > 0 Then
            tabAttributes.TabPages.Item("_tabVariables").Tag = True
            LoadVariableAttributes()
        End If

        ' Extended properties load only for a named object other than SQLEXEC or *CREATE.
        ' Otherwise the object tab is hidden.
        If atrViewObj.ObjectName <> "SQLEXEC" And atrViewObj.ObjectName <> "*CREATE" And Len(atrViewObj.ObjectName) > 0 Then
            LoadExtendedProperties()
        Else
            tabAttributes.TabPages.Item("_tabObject").Tag = False
        End If

        ' Remarks need a connection version at or above this string, compared as text, and are not
        ' offered for host reports, client reports, scripts or dashboards.
        If atrConnection.SEQUELVersion >= ("08.03.000206") And atrViewObj.ObjectType <> SEQUELobject.ObjectTypeEnum.HostReport And atrViewObj.ObjectType <> SEQUELobject.ObjectTypeEnum.ClientReport And atrViewObj.ObjectType <> SEQUELobject.ObjectTypeEnum.script And atrViewObj.ObjectType <> SEQUELobject.ObjectTypeEnum.Dashboard Then
            tabAttributes.TabPages.Item("_tabRemarks").Tag = True
            loadRemarks()
        Else 'igxv-1347
            tabAttributes.TabPages.Item("_tabRemarks").Tag = False
        End If

        'load RTB after creation.
        ' WM-605 Issue: Every time Wizard Properties dialog is opened the current SQL statement should be displayed. 
        rtbSQL.Text = ""
        ' This must run before FormattedSQL because it stores the box's font and width on the
        ' object and sets the tab stops the inserted text uses.
        setupRTBforParse()
        rtbSQL.SelectedText = FormattedSQL(atrViewObj)

        lblSQLsize.Text = CStr(atrViewObj.sqlStmtSize)

        'Modified the cursor reset to set the structure variables related to it
        'Before it was not recording that we had begun a reset operation.
        CursorReset(False)

        'only remove if explorer fires up the window.
        ' WM-301
        For Each tabPage In tabAttributes.TabPages
            ' A page whose Tag is still Nothing also equals False here, so every page not switched
            ' on above is removed.
            If tabPage.Tag = False Then
                tabAttributes.TabPages.Remove(tabPage)
            End If
        Next

    End Sub

	''' <summary>
	''' Cleans up when the form closes. Deleting the temporary dashboard file is best effort, and
	''' any failure is swallowed.
	''' </summary>
	Private Sub frmObjAtr_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If dashboardGALRINOR.Length > 0 Then System.IO.File.Delete(dashboardGALRINOR)
        Catch ex As Exception

        End Try
        ' WM-809 - Removed events when window closed
        If Not atrConnection Is Nothing Then RemoveHandler atrConnection.pdfOverlayEvent, AddressOf atrConnection_pdfOverlayEvent

        ' When this flag is set, the object is removed from the connection's collection by its ID
        ' and the form drops its reference.
        If mbExplorerAttributes Then
            atrConnection.SEQUELobjects.Remove(atrViewObj.ObjectID)
            atrViewObj = Nothing
        End If

        ' These shared flags are cleared so that a later open starts fresh.
        isLoaded = False
        pPDFFlag = False

	End Sub

	''' <summary>
	''' Points the form's help keyword at the page now shown. Pages without a case keep the keyword
	''' that was already set.
	''' </summary>
	Private Sub tabAttributes_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles tabAttributes.SelectedIndexChanged

        Dim iHelpKey As Short
        ' The current keyword is converted to Short, so this conversion expects a numeric keyword
        ' to be stored already.
        iHelpKey = CShort(HelpProvider1.GetHelpKeyword(Me))

        Select Case tabAttributes.SelectedTab.Name
            Case "_tabView"
                iHelpKey = 537
            Case "_tabSQL"
                iHelpKey = 550
            Case "_tabTable"
                iHelpKey = 3016
            Case "_tabReport"
                iHelpKey = 2017
            Case "_tabClientReport"
                iHelpKey = 133
            Case "_tabScript"
                iHelpKey = 7015
            Case "_tabVariables"
                iHelpKey = 548
                grdVariables.ClearSelection()
            Case "_tabObject"
                iHelpKey = 545
            Case "_tabPDFoverlay"
                ' Selecting the overlay page sets the keyword to 0 and calls GetInputData on this
                ' form.
                iHelpKey = 0
                GetInputData(Me)


        End Select

        HelpProvider1.SetHelpKeyword(Me, CStr(iHelpKey))
        ' Help stays switched off even though the keyword is updated.
        HelpProvider1.SetShowHelp(Me, False)

	End Sub

	''' <summary>
	''' Filters keys for the copies box. The three KeyPress handlers below follow the same pattern.
	''' </summary>
	Private Sub txtCopies_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCopies.KeyPress

        Dim kyAscii As Short

        kyAscii = Asc(eventArgs.KeyChar)

        AllowWholeNumbersOnly(kyAscii)

        ' The possibly changed code is written back as the key character.
        eventArgs.KeyChar = Chr(kyAscii)

        ' A zero code is treated as a rejected key, so the event is marked handled and nothing is
        ' typed.
        If kyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

	''' <summary>
	''' Clamps copies to the range 0 to 999 and cancels so that focus stays on the box. Val turns
	''' empty or non-numeric text into 0, which passes this check.
	''' </summary>
	Private Sub txtCopies_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCopies.Validating

        Dim Cancel_Renamed As Boolean = eventArgs.Cancel

        ' All report checks in these Validating handlers run only while the report tab is
        ' selected.
        If tabAttributes.SelectedTab.Name = "_tabReport" Then
            Select Case Val(txtCopies.Text)
                Case Is < 0
                    safeMsgBox("Report Copies must be between 0 and 999", vbInformation, "Report Copies", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtCopies.Text = CStr(0)
                    Cancel_Renamed = True
                Case Is > 999
                    safeMsgBox("Report Copies must be between 0 and 999", vbInformation, "Report Copies", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtCopies.Text = CStr(999)
                    Cancel_Renamed = True
            End Select
        End If
        eventArgs.Cancel = Cancel_Renamed

	End Sub

	Private Sub txtFormLength_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFormLength.KeyPress

        Dim kyAscii As Short

        kyAscii = Asc(eventArgs.KeyChar)

        AllowWholeNumbersOnly(kyAscii)

        eventArgs.KeyChar = Chr(kyAscii)

        If kyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

	''' <summary>
	''' Clamps form length to the range 1 to 255. For a length in range, it pulls the overflow line
	''' down to the length, so an overflow of 70 with a length of 60 becomes 60.
	''' </summary>
	Private Sub txtFormLength_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFormLength.Validating

        Dim Cancel_Renamed As Boolean = eventArgs.Cancel

        If tabAttributes.SelectedTab.Name = "_tabReport" Then
            Select Case Val(txtFormLength.Text)
                Case Is < 1
                    safeMsgBox("Form Length must be between 1 and 255", vbInformation, "Report Form Length", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtFormLength.Text = CStr(1)
                    Cancel_Renamed = True
                Case Is > 255
                    safeMsgBox("Form Length must be between 1 and 255", vbInformation, "Report Form Length", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtFormLength.Text = CStr(255)
                    Cancel_Renamed = True
                Case Else
                    If Val(txtFormOverflow.Text) > Val(txtFormLength.Text) Then
                        safeMsgBox("Form Overflow can't be greater than Form Length", vbInformation, "Report Overflow Line", Nothing, Nothing, Enum_msgType.ErrorMsg)

                        txtFormOverflow.Text = CStr(Val(txtFormLength.Text))
                        Cancel_Renamed = True
                    End If
            End Select
        End If
        eventArgs.Cancel = Cancel_Renamed

	End Sub

	Private Sub txtFormOverflow_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFormOverflow.KeyPress

        Dim kyAscii As Short

        kyAscii = Asc(eventArgs.KeyChar)

        AllowWholeNumbersOnly(kyAscii)

        eventArgs.KeyChar = Chr(kyAscii)

        If kyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

	''' <summary>
	''' Keeps the overflow line at or below the form length and copies the length into the box when
	''' it is greater.
	''' </summary>
	Private Sub txtFormOverflow_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFormOverflow.Validating

        Dim Cancel_Renamed As Boolean = eventArgs.Cancel

        If tabAttributes.SelectedTab.Name = "_tabReport" Then
            If Val(txtFormOverflow.Text) > Val(txtFormLength.Text) Then
                safeMsgBox("Form Overflow can't be greater than Form Length", vbInformation, "Report Overflow Line", Nothing, Nothing, Enum_msgType.ErrorMsg)

                txtFormOverflow.Text = CStr(Val(txtFormLength.Text))
                Cancel_Renamed = True
            End If
        End If
        eventArgs.Cancel = Cancel_Renamed

	End Sub

	Private Sub txtFormWidth_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFormWidth.KeyPress

        Dim kyAscii As Short

        kyAscii = Asc(eventArgs.KeyChar)

        AllowWholeNumbersOnly(kyAscii)

        eventArgs.KeyChar = Chr(kyAscii)

        If kyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

	''' <summary>
	''' Clamps form width to the range 1 to 378. Inside that range, the width may not fall below the
	''' span of the placed fields.
	''' </summary>
	Private Sub txtFormWidth_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFormWidth.Validating

        Dim Cancel_Renamed As Boolean = eventArgs.Cancel

        If tabAttributes.SelectedTab.Name = "_tabReport" Then
            Select Case Val(txtFormWidth.Text)
                Case Is < 1
                    safeMsgBox("Form Width must be between 1 and 378", vbInformation, "Report Form Width", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtFormWidth.Text = CStr(1)
                    Cancel_Renamed = True
                Case Is > 378
                    safeMsgBox("Form Width must be between 1 and 378", vbInformation, "Report Form Width", Nothing, Nothing, Enum_msgType.ErrorMsg)

                    txtFormWidth.Text = CStr(378)
                    Cancel_Renamed = True
                Case Else
                    ' A span of 0 is treated as not yet known and is fetched once from the
                    ' designer's minimum width. Later validations reuse the cached value.
                    If intObjectSpan = 0 Then intObjectSpan = objDesigner.getMinWidth
                    If Val(txtFormWidth.Text) < intObjectSpan Then
                        safeMsgBox("There are fields on the report that extend beyond " & Val(txtFormWidth.Text) & ".  You must first move or delete these fields from the report before changing the width.", vbInformation, "Report Form Width", Nothing, Nothing, Enum_msgType.ErrorMsg)

                        txtFormWidth.Text = CStr(intObjectSpan)
                        Cancel_Renamed = True
                    End If
            End Select
        End If
        eventArgs.Cancel = Cancel_Renamed

	End Sub

	''' <summary>
	''' Selects all text when an array member gets focus. GetControlArrayIndex finds which member
	''' raised the event, and the two handlers that follow work the same way.
	''' </summary>
	Private Sub txtLinkedLibrary_Enter(eventSender As System.Object, eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        txtLinkedLibrary(Index).SelectionStart = 0
		txtLinkedLibrary(Index).SelectionLength = Len(txtLinkedLibrary(Index).Text)

	End Sub

	Private Sub txtLinkedName_Enter(eventSender As System.Object, eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        txtLinkedName(Index).SelectionStart = 0
		txtLinkedName(Index).SelectionLength = Len(txtLinkedName(Index).Text)

	End Sub

	Private Sub txtPDF_Enter(eventSender As System.Object, eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        txtPDF(Index).SelectionStart = 0
        txtPDF(Index).SelectionLength = Len(txtPDF(Index).Text)

	End Sub

	''' <summary>
	''' Marks the remarks as edited by setting Tag to "Changed".
	''' </summary>
	Private Sub txtRemarks_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtRemarks.TextChanged

        ' Changes made while no control is active do not mark the remarks as edited.
        If Me.ActiveControl Is Nothing Then Exit Sub

		txtRemarks.Tag = "Changed"

    End Sub

	''' <summary>
	''' Selects the whole text of the txtText member that received focus.
	''' </summary>
	Private Sub txtText_Enter(eventSender As System.Object, eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        txtText(Index).SelectionStart = 0
        txtText(Index).SelectionLength = Len(txtText(Index).Text)

	End Sub

	''' <summary>
	''' Prepares the SQL box for formatted output by storing its font and a scaled width on the
	''' object and by setting tab stops.
	''' </summary>
	Private Sub setupRTBforParse()

        Dim tabSetting(25) As Integer
        Dim xWidth As Single
        Dim iz As Short

        atrViewObj.SQLfmtFont = rtbSQL.Font
        ' The width passed to the formatter is 15 times the box's width.
        atrViewObj.SQLfmtWidth = CSng(15 * rtbSQL.Width)


        ' The 25 tab stops are evenly spaced at multiples of the width of "XX". For example, a
        ' width of 14 gives stops at 14, 28 and so on up to 350.
        xWidth = UpgradeSupport.TextWidth(Me, "XX")
        For iz = 1 To 25
            tabSetting(iz - 1) = CInt(xWidth * iz)
        Next iz
        rtbSQL.SelectionTabs = tabSetting

    End Sub

	''' <summary>
	''' Fills the database list from the connection's hosts and keeps the current entry selected.
	''' </summary>
	Private Sub fillRemoteDBlist()
        ' More than one item means the list is already built, so it is not rebuilt.
        If cboDatabase.Items.Count > 1 Then Exit Sub

        'make sure we aren't making a list over and over again.

        On Error Resume Next

        Dim strCurrentHost As String
        Dim retIndex As Integer

        ' The current text is saved before Clear, so the selection can be restored afterwards.
        strCurrentHost = Trim(cboDatabase.Text)

        cboDatabase.Items.Clear()

        For Each hLoop As SEQUEL.Data.SEQUELconnection.HostStruct In atrConnection.SequelHosts
            cboDatabase.Items.Add(hLoop.Server)
        Next

        ' An exact match on the saved text is selected. When nothing matches, the saved text is
        ' appended and selected, so a value missing from the hosts is still kept. Because of On
        ' Error Resume Next, a failing step is skipped and the next step runs.
        retIndex = cboDatabase.FindStringExact(strCurrentHost)

        If retIndex < 0 Then
            retIndex = cboDatabase.Items.Add(strCurrentHost)
        End If

        cboDatabase.SelectedIndex = retIndex
    End Sub

End Class
