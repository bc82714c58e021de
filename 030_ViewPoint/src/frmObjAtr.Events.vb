' Handles the events of the object-attributes dialog. It lays out the variables grid, reacts to
' combo and check-box changes, and browses for linked views. On OK it saves every attribute tab in
' turn and then refreshes the explorer list. Most handlers read atrViewObj, while atrConnection
' supplies the database connection, the host dialog and the overlay events. The Activated handler
' does its setup only on first activation, enabling the frame that matches the tab shown.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data
Imports SEQUEL
Partial Friend Class frmObjAtr
	Inherits System.Windows.Forms.Form

    Public WithEvents lblPageSize As System.Windows.Forms.Label
    Public WithEvents _tabPDFoverlay As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Both UpdateExplorer and cmdOK_Click choose their work by the Name of these tab pages, so
    ''' renaming a tab page silently drops it from saving and from explorer refresh.
    ''' </summary>
    Public WithEvents tabAttributes As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Labels the nine rows in column 0 and sizes them in units of one fourteenth of the grid
    ''' height. With Height 280 the unit is 20, seven rows take 20 each, Prompt Text takes 60, and
    ''' Extended Help takes 280 - 220 = 60.
    ''' </summary>
    Private Sub SetupVariablesGrid()
        With grdVariables
            ' CInt rounds to nearest with ties to even, so a Height of 217 gives 15.5, rounded to
            ' a unit of 16.
            Dim VarRowHgt As Integer = CInt(.Height / 14)
            .RowCount = 9

            .Rows.Item(0).Cells(0).Value = "Variable Name"
            .Rows.Item(1).Cells(0).Value = "Type"
            .Rows.Item(2).Cells(0).Value = "Length"
            .Rows.Item(3).Cells(0).Value = "Prompt Text"
            .Rows.Item(4).Cells(0).Value = "Default"
            .Rows.Item(5).Cells(0).Value = "Integrity Test"
            .Rows.Item(6).Cells(0).Value = "Omit Leading Text"
            .Rows.Item(7).Cells(0).Value = "Omit Trailing Text"
            .Rows.Item(8).Cells(0).Value = "Extended Help"

            .ClearSelection()
            .Rows.Item(0).Height = VarRowHgt
            .Rows.Item(1).Height = VarRowHgt
            .Rows.Item(2).Height = VarRowHgt
            .Rows.Item(3).Height = VarRowHgt * 3
            .Rows.Item(4).Height = VarRowHgt
            .Rows.Item(5).Height = VarRowHgt
            .Rows.Item(6).Height = VarRowHgt
            .Rows.Item(7).Height = VarRowHgt
            ' The last row gets whatever height is left after eleven units are subtracted, so it
            ' grows or shrinks with the grid.
            .Rows.Item(8).Height = .Height - (VarRowHgt * 11)

            .Rows.Item(3).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .Rows.Item(8).DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' Script objects hide the two omit-text rows; the rows stay in the grid, so row
            ' indexes do not shift.
            If atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Then
                .Rows.Item(6).Visible = False
                .Rows.Item(7).Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the object text for the tab now shown into the explorer's focused row, and does so
    ''' only when the explorer's first tab is selected.
    ''' </summary>
    Private Sub UpdateExplorer()

        If frmExplorer.tabExplorer.SelectedIndex <> 0 Then Exit Sub

        Dim sNewObjectText As String
        With frmExplorer.lvwObjects
            If .FocusedItem Is Nothing Then Exit Sub 'NOTE: focuseditem is the current row!, selecteditems(0) is the selected row

            Dim objectItem As ListViewItem = .FocusedItem
            Dim objectText As String = objectItem.SubItems(2).Text

            ' Report and client report share ReportText; any tab not listed falls back to
            ' ObjectText.
            Select Case tabAttributes.SelectedTab.Name
                Case "_tabReport", "_tabClientReport"
                    sNewObjectText = atrViewObj.ReportText
                Case "_tabTable"
                    sNewObjectText = atrViewObj.TableText
                Case "_tabView"
                    sNewObjectText = atrViewObj.ViewText
                Case "_tabScript"
                    sNewObjectText = atrViewObj.ScriptText
                Case Else
                    sNewObjectText = atrViewObj.ObjectText
            End Select

            ' Writes only when the text differs. A row with two or fewer subitems gets a new
            ' subitem inserted at index 2.
            If objectText <> sNewObjectText Then
                If objectItem.SubItems.Count > 2 Then
                    objectItem.SubItems(2).Text = sNewObjectText
                Else
                    Call objectItem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, sNewObjectText))
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Overlay events arrive by name and are matched case-insensitively through UCase. data1
    ''' carries the about text or the help number, and data2 to data4 are not read here.
    ''' </summary>
    Private Sub atrConnection_pdfOverlayEvent(ByRef eventName As String, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object) Handles atrConnection.pdfOverlayEvent

        Select Case UCase(eventName)
            Case "SHOWABOUT"
                Call showAboutVP(atrConnection, CStr(data1))
            Case "SHOWHELP"
                ' With Option Strict Off, the Object in data1 is converted to Integer implicitly.
                Dim ret As Integer = data1
                Call ShowHelp(ret)
            Case Else
                MsgBox("Unknown Event raised by pdfOverlay - " & eventName)
        End Select

    End Sub

    ''' <summary>
    ''' Fills cboUNIQUE from clause items and only reacts to events aimed at this form's handle.
    ''' Each non-empty returnData appends the next number. An empty returnData ends the list and
    ''' picks the selection.
    ''' </summary>
    Private Sub atrViewObj_GotClauseItem(ByRef iclause As SQLClauseType, ByRef returnData As String, ByRef EventTarget As Integer) Handles atrViewObj.GotClauseItem
        ' Static in an instance method keeps its count per form instance across calls, so
        ' numbering continues from the last item added.
        Static bx As Short
        If EventTarget = Me.Handle.ToInt32 Then
            If returnData <> "" Then
                bx = bx + 1
                cboUNIQUE.Items.Add(CStr(bx))
            Else
                ' When no clause items arrived, numbers 1 to 120 are added instead; after the loop
                ' bx holds 121.
                If bx = 0 Then
                    For bx = 1 To 120
                        cboUNIQUE.Items.Add(CStr(bx))
                    Next
                End If
                ' ExecUniqueKey -1 selects index 1 and 0 selects index 0. Any other key n selects
                ' index n + 1 when that index exists, otherwise index 1. With 10 items, key 3
                ' selects index 4 and key 9 falls back to index 1.
                Select Case atrViewObj.ExecUniqueKey
                    Case -1
                        cboUNIQUE.SelectedIndex = 1
                    Case 0
                        cboUNIQUE.SelectedIndex = 0
                    Case Else
                        If atrViewObj.ExecUniqueKey + 1 < cboUNIQUE.Items.Count Then
                            cboUNIQUE.SelectedIndex = atrViewObj.ExecUniqueKey + 1
                        Else
                            cboUNIQUE.SelectedIndex = 1
                        End If
                End Select
            End If
        End If
    End Sub

    Private Sub cboDatabase_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDatabase.DropDown
        ' The remote database list is only loaded on drop-down when the form was not opened from
        ' the explorer attributes path.
        If Not mbExplorerAttributes Then Call fillRemoteDBlist()
    End Sub

    Private Sub cboDATFMT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDATFMT.SelectedIndexChanged
        ' The named formats *USA, *EUR, *JIS and *ISO disable the separator combo. Any other
        ' format enables it and selects the first separator if none is chosen.
        Select Case Trim$(cboDATFMT.Text)
            Case "*USA", "*EUR"
                cboDATSEP.Enabled = False
            Case "*JIS", "*ISO"
                cboDATSEP.Enabled = False
            Case Else
                cboDATSEP.Enabled = True
                If cboDATSEP.SelectedIndex = -1 Then cboDATSEP.SelectedIndex = 0
        End Select
    End Sub

    Private Sub cboPageSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboPageSize.SelectedIndexChanged
        lblPageSize.Text = getPageSize((cboPageSize.Text))
    End Sub

    ''' <summary>
    ''' Same rule as the date format handler, applied to the time separator.
    ''' </summary>
    Private Sub cboTIMFMT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboTIMFMT.SelectedIndexChanged
        Select Case Trim$(cboTIMFMT.Text)
            Case "*USA", "*EUR"
                cboTIMSEP.Enabled = False
            Case "*JIS", "*ISO"
                cboTIMSEP.Enabled = False
            Case Else
                cboTIMSEP.Enabled = True
                If cboTIMSEP.SelectedIndex = -1 Then cboTIMSEP.SelectedIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' The control-array index ties the check box to its own linked-library, linked-name and browse
    ''' controls.
    ''' </summary>
    Private Sub chkEmbeddedView_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        If Me.chkEmbeddedView(Index).CheckState = CheckState.Checked Then
            ' The typed values are stashed in each text box's Tag before clearing, so unchecking
            ' can restore them; clearing first would lose them.
            Me.txtLinkedLibrary(Index).Tag = Me.txtLinkedLibrary(Index).Text
            Me.txtLinkedName(Index).Tag = Me.txtLinkedName(Index).Text
            Me.txtLinkedLibrary(Index).Text = vbNullString
            Me.txtLinkedName(Index).Text = vbNullString

            Me.txtLinkedLibrary(Index).Enabled = False
            Me.txtLinkedName(Index).Enabled = False
            Me.cmdBrowseView(Index).Enabled = False
            Me.txtLinkedName(Index).BackColor = System.Drawing.SystemColors.InactiveCaption
            Me.txtLinkedLibrary(Index).BackColor = System.Drawing.SystemColors.InactiveCaption

            ' Embedded views show the SQL held in the check box's Tag, along with the statement
            ' size from atrViewObj.
            rtbSQL.Text = chkEmbeddedView(Index).Tag
            lblSQLsize.Text = CStr(atrViewObj.sqlStmtSize)
        Else
            ' Restoring relies on the Tag values saved when the box was checked.
            Me.txtLinkedLibrary(Index).Text = Me.txtLinkedLibrary(Index).Tag
            Me.txtLinkedName(Index).Text = Me.txtLinkedName(Index).Tag

            ' The fields are re-enabled only in explorer-attributes mode; otherwise they stay
            ' read-only but regain the normal background.
            If Me.mbExplorerAttributes Then
                Me.txtLinkedLibrary(Index).Enabled = True
                Me.txtLinkedName(Index).Enabled = True
                Me.cmdBrowseView(Index).Enabled = True
            End If
            Me.txtLinkedName(Index).BackColor = System.Drawing.SystemColors.Window
            Me.txtLinkedLibrary(Index).BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
    ''' <summary>
    ''' Browse button of the based-on frames (2 table, 3 report, 4 client report): picks a SEQUEL
    ''' view on the host and puts its library and name in the linked fields. Cancelling the dialog
    ''' leaves them as they were.
    ''' </summary>
    Private Sub cmdBrowseView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        With atrConnection.SEQUELdialog
            .flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog
            .objType = "*USRSPC"
            .objSubtype = "SQLV*"
            .objDatabase = "*SEQUEL"
            ' The current linked fields seed the dialog, so it opens on the view already chosen.
            .objLibrary = txtLinkedLibrary(Index).Text
            .objName = txtLinkedName(Index).Text
            .objectMustExist = True
            .DialogTitle = "Select existing view"
            .NameLabel = "SEQUEL object:"
            .CallingFormHwnd = Me.Handle.ToInt32
            ' With CancelError set, cancelling raises an error; the Catch below exits without
            ' touching the fields.
            .CancelError = True
            Try
                .ShowOpen(0)
            Catch
                Exit Sub
            End Try
            ' An empty name after the dialog leaves both linked fields unchanged.
            If Len(.objName) > 0 Then
                txtLinkedLibrary(Index).Text = .objLibrary
                txtLinkedName(Index).Text = .objName
            End If
        End With
    End Sub

    Private Sub chkTableXML_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTableXML.CheckStateChanged
        ' Any click is reverted to the state stored in Tag, so the XML check box only displays a
        ' value.
        chkTableXML.CheckState = CShort(chkTableXML.Tag)
    End Sub
    Private Sub chkViewXML_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkViewXML.CheckStateChanged
        chkViewXML.CheckState = CShort(chkViewXML.Tag)
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' The keyword string is converted to Integer implicitly under Option Strict Off.
        Dim rethelpLink As Integer = HelpProvider1.GetHelpKeyword(Me)
        ShowHelp(rethelpLink)
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Any error below is written to debug output and shown to the user. Me.Close is skipped,
        ' so the dialog stays open, and tabs saved before the error keep their changes.
        On Error GoTo UpdateErr

        ' Without change rights nothing is saved and the dialog just closes.
        If Me.CanMakeChanges Then
            Dim sMsg As String
            ' The chosen database is connected before any save. On failure the last exit message
            ' is shown and the dialog stays open.
            If cboDatabase.Text <> "" Then
                If Not atrConnection.dbconnect(cboDatabase.Text, Nothing, False) Then
                    sMsg = atrConnection.GetExitMsg("*LAST", "")
                    ShowErrorMessage(sMsg, atrConnection.SystemName, Me, False)
                    Exit Sub
                End If
            End If

            Dim tp As TabPage
            ' Save routines run in tab-page order, and only for tabs present on this form
            ' instance.
            For Each tp In Me.tabAttributes.TabPages
                Select Case tp.Name
                    Case "_tabView"
                        Call SaveViewAttributes()
                    Case "_tabTable"
                        Call SaveTableAttributes()
                    Case "_tabReport"
                        Call SaveReportAttributes()
                    Case "_tabClientReport"
                        Call SaveClientReportAttributes()
                    Case "_tabScript"
                        Call SaveScriptAttributes()
                    Case "_tabDashboard"
                        Call SaveDashboardAttributes()
                    Case "_tabRemarks"
                        Call saveRemarks()
                    Case "_tabPDFoverlay"
                        Call savePDFoverlay()
                End Select
            Next

            ' The explorer row is refreshed only if the explorer form is loaded, after all saves
            ' succeeded.
            If frmExplorer.isLoaded Then UpdateExplorer()
        End If

        Me.Close()

        Exit Sub
UpdateErr:
        DebugPrint("frmObjAtr_cmdOK Error: " & Err.Description)
        ShowErrorMessage(Err.Description, atrConnection.SystemName, Me, False)
    End Sub
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Call printObjectProperties(atrViewObj)
    End Sub
    Private Sub frmObjAtr_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' The static flag makes this setup run once per form instance, not on every reactivation.
        Static bActivated As Boolean

        If Not bActivated Then
            bActivated = True
            If Me.CanMakeChanges Then
                ' Each case focuses the tab's first field and enables only its own attributes
                ' frame. Frame 10 is enabled for view, report and non-application table objects.
                Select Case Me.tabAttributes.SelectedTab.Name
                    Case "_tabView"
                        Me.txtText(0).Focus()
                        Me.fraAttributes(0).Enabled = True
                        Me.fraAttributes(3).Enabled = False
                        Me.fraAttributes(2).Enabled = False
                        Me.fraAttributes(4).Enabled = False
                        Me.fraAttributes(5).Enabled = False
                        Me.fraAttributes(10).Enabled = True
                    Case "_tabReport"
                        Me.txtText(3).Focus()
                        Me.fraAttributes(3).Enabled = True
                        Me.fraAttributes(0).Enabled = False
                        Me.fraAttributes(2).Enabled = False
                        Me.fraAttributes(4).Enabled = False
                        Me.fraAttributes(5).Enabled = False
                        Me.fraAttributes(10).Enabled = True
                    Case "_tabTable"
                        Me.txtText(2).Focus()
                        Me.fraAttributes(2).Enabled = True
                        Me.fraAttributes(3).Enabled = False
                        Me.fraAttributes(0).Enabled = False
                        Me.fraAttributes(4).Enabled = False
                        Me.fraAttributes(5).Enabled = False
                        If Me.atrViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.Application Then
                            Me.fraAttributes(10).Enabled = False
                        Else
                            Me.fraAttributes(10).Enabled = True
                        End If
                    Case "_tabClientReport"
                        Me.txtText(4).Focus()
                        Me.fraAttributes(4).Enabled = True
                        Me.fraAttributes(2).Enabled = False
                        Me.fraAttributes(3).Enabled = False
                        Me.fraAttributes(0).Enabled = False
                        Me.fraView(4).Enabled = True
                        Me.fraAttributes(5).Enabled = False
                        Me.fraAttributes(10).Enabled = False
                        ' Client reports hide the Print button.
                        Me.cmdPrint.Visible = False
                    Case "_tabScript"
                        Me.txtText(5).Focus()
                        Me.fraAttributes(5).Enabled = True
                        Me.fraAttributes(2).Enabled = False
                        Me.fraAttributes(3).Enabled = False
                        Me.fraAttributes(0).Enabled = False
                        Me.fraView(4).Enabled = False
                        Me.fraAttributes(10).Enabled = False
                    Case "_tabDashboard"
                        Me.txtDashboardTitle.Focus()
                        Me.fraAttributes(6).Enabled = True
                        Me.fraAttributes(5).Enabled = False
                        Me.fraAttributes(2).Enabled = False
                        Me.fraAttributes(3).Enabled = False
                        Me.fraAttributes(0).Enabled = False
                        Me.fraView(4).Enabled = False
                        Me.fraAttributes(10).Enabled = False
                End Select
            End If

            ' Objects with a script name always disable frame 0, overriding the tab choice above.
            If atrViewObj.ScriptName <> "" Then Me.fraAttributes(0).Enabled = False

            CursorReset(True)

            ' Answering Yes unlocks cboUNIQUE and selects index 1, the same index GotClauseItem
            ' picks for an ExecUniqueKey of -1.
            If showUniqueUnionMsg Then
                If MsgBox("This View has an invalid UNIQUE KEY. The value must be *NONE when used with a UNION query." & vbCrLf & "Would you like to fix it now?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "Invalid Unique Key") = MsgBoxResult.Yes Then
                    cboUNIQUE.Enabled = True
                    cboUNIQUE.ForeColor = cboALWCPY.ForeColor
                    cboUNIQUE.SelectedIndex = 1
                End If
            End If
        End If
    End Sub

End Class
