' Holds the options form's save path and button handlers. cmdOK_Click validates the dialog and
' packs check boxes into bit flags. It then writes each setting to the current user's registry
' through helper routines, comparing against values kept in each control's Tag so that unchanged
' settings are skipped and only real changes raise restart prompts. LayoutSave either writes the
' grid layout to an XML file in the app data folder, or deletes that file and puts the grid back
' to default settings; cmdLayout_Click calls it before opening the viewer configuration dialog.
' The check-box handlers keep dependent controls consistent, and GetListOfRepositoryRegKeys
' supplies the repository keys whose recent lists are trimmed along with the per-system ones.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports SEQUEL.Data

Partial Friend Class frmOptions
	Inherits System.Windows.Forms.Form
	Implements IFrmViewer


    ''' <summary>
    ''' Updated for .Net
    ''' </summary>
    ''' <param name="bSaveXML"></param>
    ''' <remarks></remarks>
	Public Sub LayoutSave(Optional ByVal bSaveXML As Boolean = True) Implements IFrmViewer.LayoutSave
		' Any runtime error jumps to localerr, which logs it and resets the cursor, so the wait
		' cursor set below is not left showing.
		On Error GoTo localerr

		CursorWait()

		Dim sLayout As String
		Dim LayoutFileName As String = GetAppDataPath & "\DftFormatLayout.xml"

		If bSaveXML Then
			'we want to save only a single layout to reg.xml for a given file
			grdView.ColumnClickSort = False
			' The layout is captured while header-click sorting is switched off, and sorting is
			' turned back on only after the file is written. The captured XML is cleaned first,
			' and the string returned by SharpGridPrintSettings in SET mode is what gets saved.
			sLayout = SharpGridXMLCleaner(grdView.GetLayoutString(MidaVan.sgLayoutFormat.sgXML), True, "Options_Save")
			sLayout = SharpGridPrintSettings("SET", grdView, sLayout)
			WriteStringToFile(sLayout, GetAppDataPath & "\DftFormatLayout.xml")
			grdView.ColumnClickSort = True
		Else
			' With the file gone there is no saved layout to reload, so the property resets below
			' make the grid on screen match that default state.
			DeleteFile(LayoutFileName)

			'Put the grid back to the default mode...
			With grdView
				.AllowAddNew = False
				.AllowDelete = False
				.AllowEdit = False
				.ScrollBars = MidaVan.sgScrollBar.sgScrollBarsBoth
				.UserDragging = MidaVan.sgUserRowColDrag.sgDragNone
				.DataMode = MidaVan.sgDataMode.sgUnbound
				.HeadingWordWrap = True
				.AutoResizeHeadings = True
				.GroupByBoxVisible = False
				.GroupByBoxText = "Drag a column header here to group by that column..."
				.ColumnClickSort = False
				.CellTips = MidaVan.sgCellTip.sgTipCollapsed
				.CellTipsDelay = 500
				.ScrollBarTips = MidaVan.sgScrollTip.sgScrollTipStarColumn
				' Moves the current column to the leftmost visible column before the heading and
				' selection settings are reset.
				.Col = .LeftCol
				.HeadingColCount = 1
				.SelectionMode = MidaVan.sgSelectionMode.sgSelectionCell
				.MultiSelect = MidaVan.sgMultiSelect.sgMultiSelectNone
				.UserHiding = MidaVan.sgUserRowColHide.sgUserHideNone
				.EvenOddStyle = MidaVan.sgEvenOddStyle.sgEvenOddNone
				' Groups are removed only when some exist.
				If .Groups.Count > 0 Then .Groups.RemoveAll()
				.FitLastColumn = False

				.GridLines = MidaVan.sgGridLineStyle.sgGridSolid

			End With

			' The grid styles take colours as unsigned integers, hence the ColorToUInt conversion.
			grdView.Styles("Normal").BackColor = ColorToUInt(System.Drawing.Color.White)
			grdView.Styles("Normal").ForeColor = ColorToUInt(System.Drawing.Color.Black)

		End If

		CursorReset()

Exit Sub
localerr:
		' Only a nonzero error number is logged; the cursor is reset on this path as well as on
		' the normal exit.
		If Err.Number Then DebugPrint(String.Format("frmOptions_LayoutSave error: {0} {1}", Err.Number, Err.Description))
		CursorReset()
	End Sub

	''' <summary>
	''' Returns True only when the user answers Yes. No and Cancel both return False, and
	''' DefaultButton2 makes No the answer when Enter is pressed.
	''' </summary>
	Public Function qualificationAutoJoinWarning() As Boolean
		Dim myMsg As String
		Dim myResp As MsgBoxResult
		myMsg = "Changing the qualification type can have unexpected side-effects if you "
		myMsg &= "are using AutoJoin.  The AutoJoin database should use the same qualification "
		myMsg &= "type that you have chosen with ViewPoint.  Otherwise, join criteria might be "
		myMsg = $"{myMsg}duplicated in the JOIN clause of your view.{vbNewLine}"
		myMsg &= "Are you sure you want to do this?"
		myResp = SafeMsgBox(myMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "File qualification preference change warning", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
		If (myResp = MsgBoxResult.No) Or (myResp = MsgBoxResult.Cancel) Then
			qualificationAutoJoinWarning = False
		Else
			qualificationAutoJoinWarning = True
		End If
	End Function

	Public Sub ResizeRows() Implements IFrmViewer.ResizeRows
		grdView.AutoSizeRows(0, 0)
		grdView.AutoSizeRows(-1, -1)
	End Sub
	''' <summary>
	''' The quantity is stored as a string value. If the General key does not exist, OpenSubKey
	''' returns Nothing and SetValue throws; the Catch logs this and nothing is saved.
	''' </summary>
	Private Sub SaveDefaultQty(ByRef Qty As Int16)
		Dim rg As RegistryKey
		Try
			rg = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
			rg.SetValue("RecentQty", CStr(Qty))
		Catch
			DebugPrint("SaveDefaultQty failed")
		End Try
	End Sub

	''' <summary>
	''' Unlike RecentQty, this passes an Integer to SetValue, so it is stored as a numeric DWORD
	''' value rather than as text.
	''' </summary>
	Private Sub SaveKeepAlive(ByRef Qty As Integer)
		Dim rg As RegistryKey

		Try
			rg = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
			rg.SetValue("KeepAlive", Qty)
		Catch ex As Exception
			DebugPrint("Error in SaveKeepAlive")
		End Try
	End Sub

	Private Sub SaveMessageEmail(ByRef EmailAddr As String)
		Dim rg As RegistryKey

		Try
			rg = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
			' A blank address removes the value instead of storing an empty string. If the value
			' is already absent, DeleteValue throws and the Catch only logs it.
			If Len(EmailAddr) > 0 Then
				rg.SetValue("Email", EmailAddr)
			Else 'delete the value instead...for version compatibility
				rg.DeleteValue("Email")
			End If
		Catch
			DebugPrint("SaveMessageEmail failed")
		End Try
	End Sub


    Private Sub chkEmail_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEmail.CheckStateChanged
        ' Unchecking clears the address, so on OK SaveMessageEmail removes the stored value.
        If chkEmail.CheckState = System.Windows.Forms.CheckState.Checked Then
            txtEmail.Enabled = True
            txtEmail.BackColor = System.Drawing.SystemColors.Window
            txtEmail.Focus()
        Else
            txtEmail.Enabled = False
            txtEmail.Text = vbNullString
            txtEmail.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub


    ''' <summary>
    ''' Boxes 9 and 11 can never both end up unchecked. Whichever one the user just cleared, the
    ''' other is re-checked; for example, clearing 11 while 9 is already clear checks 9. The
    ''' re-check raises this handler again, but the condition is then False, so there is no loop.
    ''' </summary>
    Private Sub chkFieldProp_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        Select Case Index
            Case 9

                'if explain is unchecked, then value must be checked (explain is required)
                If chkFieldProp(11).CheckState = System.Windows.Forms.CheckState.Unchecked And chkFieldProp(9).CheckState = System.Windows.Forms.CheckState.Unchecked Then chkFieldProp(11).CheckState = System.Windows.Forms.CheckState.Checked

            Case 11

                If chkFieldProp(11).CheckState = System.Windows.Forms.CheckState.Unchecked And chkFieldProp(9).CheckState = System.Windows.Forms.CheckState.Unchecked Then chkFieldProp(9).CheckState = System.Windows.Forms.CheckState.Checked

        End Select

    End Sub

	Private Sub chkJoinOpt_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = GetControlArrayIndex(eventSender)

		' Only the first join option is guarded. If the user answers No or Cancel, the box is
		' re-checked. That fires this handler again with state Checked, so the warning is not
		' repeated.
		If Index = 0 Then
			If chkJoinOpt(0).CheckState = System.Windows.Forms.CheckState.Unchecked Then
				Dim myMsg As String
				Dim myResp As MsgBoxResult

				myMsg = String.Format("Unchecking this option can result in a cartesian join of the selected files which could create a very long running view.{0}Are you sure you want to do this?", vbNewLine)
				myResp = SafeMsgBox(myMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)

				If myResp = MsgBoxResult.No Or myResp = MsgBoxResult.Cancel Then
					chkJoinOpt(0).CheckState = System.Windows.Forms.CheckState.Checked
				End If
			End If
		End If


	End Sub

    ''' <summary>
    ''' Show box N controls sort option N for N from 0 to 3, and sort option 4 is the unsorted
    ''' fallback.
    ''' </summary>
    Private Sub chkShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Dim Index2, SortSelected As Short
        Dim bSelected As Boolean

        ' Checking a show box enables its sort option. It also selects that option, but only when
        ' none of options 0 to 4 is selected yet.
        If chkShow(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            optSort(Index).Enabled = True
            For Index2 = 0 To 4
                If optSort(Index2).Checked Then
                    bSelected = True
                    Exit For
                End If
            Next Index2
            If Not bSelected Then optSort(Index).Checked = True
        Else
            ' Unchecking disables and clears the matching sort option. For example, unchecking box
            ' 2 while sort option 2 was selected, with no other option selected, falls back to
            ' option 4.
            optSort(Index).Enabled = False
            optSort(Index).Checked = False
            For Index2 = 0 To 4
                If Index2 <> Index And optSort(Index2).Checked Then
                    bSelected = True
                    Exit For
                End If
            Next Index2
            'if no OTHER options are selected, then the "last in" option (unsorted) must be selected
            If Not bSelected Then
                optSort(4).Checked = True
            End If
        End If
    End Sub

    Private Sub cmdAnimation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnimation.Click
        ' Any error from changing the animation is ignored.
        On Error Resume Next
        Progress.changeAVI()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()

	End Sub

    Private Sub cmdClearRecent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearRecent.Click
        Dim strSystem As String = ""
        ' Passing 0 to TrimRecentListQty is applied to every system key in the combo and to every
        ' repository key.
        For Index% = 0 To cboSystems.Items.Count - 1
            strSystem = cboSystems.Items(Index%)
            TrimRecentListQty("SOFTWARE\SEQUEL ViewPoint\" & strSystem, 0)
        Next
        For Each sKey As String In GetListOfRepositoryRegKeys()
            TrimRecentListQty(sKey, 0)
        Next
        ' Only the visible explorer list for the current connection mode (host or repository) is
        ' emptied; the other list keeps its items until it is reloaded.
        If frmExplorer.isLoaded Then
            If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
                frmExplorer.lvwRecent.Items.Clear()
            Else
                frmExplorer.lvwRecentRepo.Items.Clear()
            End If
        End If
        SafeMsgBox("Recent files cleared!", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
    End Sub

    Private Sub cmdFavorites_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFavorites.Click
        ' The cursor is reset only when showFavorites returns False.
        If Not frmFavoriteFiles.showFavorites(SystemName) Then
            CursorReset(True)
        End If
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' The help keyword set on this form is converted to an integer topic for ShowHelp.
        ShowHelp(CInt(Me.HelpProvider1.GetHelpKeyword(Me)))
    End Sub
    Private Sub cmdLayout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLayout.Click
        ' Writes the current grid layout to the XML file before the configuration dialog opens, so
        ' the dialog works from the saved layout.
        LayoutSave()
        'copied from the grid's right click options menu in frmdefineview
        With frmViewerCfg
            .myFrmViewer = Me
            .bFromOptions = True 'tells frmviewercfg not to do any resetcursor calls. we have to do it here
            .ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly here.
            .Dispose()
        End With

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim newVal As Int16 = 1
        Dim i As Short
        Dim curVal As Short
        ' lShowAttr always carries 16 and adds 1, 2, 4 and 8 for show boxes 0 to 3; for example,
        ' boxes 0 and 2 checked give 16+1+4=21.
        Dim lShowAttr As Short = 16, lSortAttr As Short = 0
        Dim bEmpty As Boolean = True
        Dim SelectedQualifier As Short


        ' Added 5/18/04 to prevent KeepAlive being set to "nothing"
        If chkKeepAlive.Checked Then
            If Not IsNumeric(txtKeepAlive.Text) Then
                SafeMsgBox("The Keep Alive value must be numeric.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                txtKeepAlive.Focus()
                Exit Sub
            End If
        End If
        '5/19/04
        For i = 0 To 3
            If chkShow(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                bEmpty = False
                Exit For
            End If
        Next i
        If bEmpty Then
            SafeMsgBox("You must select at least one field attribute to show in the field list!", MsgBoxStyle.Exclamation, "ViewPoint Options", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            chkShow(0).Focus()
            Exit Sub
        End If
        '5/19/04
        If chkrepomode.Checked And txtSwsUrl.Text = "" Then
            SafeMsgBox("If Repository Mode is selected, a valid URL is required" & vbNewLine & "(the value cannot be blank).", MsgBoxStyle.Exclamation, "ViewPoint Options", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            Exit Sub
        End If
        ' A non-blank URL must also pass validateSwsURL, or nothing is saved.
        If chkrepomode.Checked And txtSwsUrl.Text <> "" Then
            If Not validateSwsURL(txtSwsUrl.Text) Then
                Exit Sub
            End If
        End If

        If chkShow(0).CheckState = System.Windows.Forms.CheckState.Checked Then lShowAttr = lShowAttr + 1
        If chkShow(1).CheckState = System.Windows.Forms.CheckState.Checked Then lShowAttr = lShowAttr + 2
        If chkShow(2).CheckState = System.Windows.Forms.CheckState.Checked Then lShowAttr = lShowAttr + 4
        If chkShow(3).CheckState = System.Windows.Forms.CheckState.Checked Then lShowAttr = lShowAttr + 8

        SaveShowFilePropFlags(lShowAttr)

        ' The sort flag is the numeric Tag of the selected sort option; if no option is selected
        ' it stays 0.
        For i = 0 To 4
            If optSort(i).Checked = True Then
                lSortAttr = CShort(Val(optSort(i).Tag))
            End If
        Next i

        SaveSortFilePropFlags(lSortAttr)

        SaveDefaultSystem((cboSystems.Text))
        ' Option Strict Off lets the Decimal value of the spinner convert to Int16 implicitly.
        Dim qty As Int16 = nudRecent.Value

        'get value that was saved when the form loaded
        If Int(CDbl(nudRecent.Tag)) <> qty Then
            'save new value using registry call
            SaveDefaultQty(CShort(nudRecent.Value))
            'trim if needed
            If Int(CDbl(nudRecent.Tag)) > qty Then
                Dim sys As String = ""
                For sysIndex As Integer = 0 To cboSystems.Items.Count - 1
                    sys = cboSystems.Items(sysIndex)
                    TrimRecentListQty("SOFTWARE\SEQUEL ViewPoint\" & sys, -1)
                Next
                For Each sKey As String In GetListOfRepositoryRegKeys()
                    TrimRecentListQty(sKey, -1)
                Next
                ' The explorer's recent list is reloaded only when its tab at index 1 is the
                ' selected one.
                If Not frmExplorer Is Nothing Then
                    If frmExplorer.TabExplorer.SelectedIndex = 1 Then
                        frmExplorer.LoadRecent()
                    End If
                End If
            End If
        End If

        ' Added 5/18/04 to prevent KeepAlive being set to "nothing"
        Try
            ' An unchecked keep-alive box saves 0. The text was already checked with IsNumeric,
            ' and any conversion error is caught so the remaining settings are still saved.
            Dim KeepAliveVal As Integer = 0 'disable view keep alive if set to blank
            If chkKeepAlive.Checked Then KeepAliveVal = CInt(txtKeepAlive.Text)
            'don't save value if it hasn't changed!
            If txtKeepAlive.Tag <> KeepAliveVal Then SaveKeepAlive(KeepAliveVal)
        Catch ex As Exception
            DebugPrint("Error saving KeepAlive value")
        End Try
        ' The email value is written on every OK, unlike the settings guarded by Tag comparisons.
        SaveMessageEmail(txtEmail.Text)

        Dim needToRestartSytem As Boolean = False
        ' CheckState is compared numerically with the stored Tag. Math.Abs turns the state into a
        ' number, so CBool gives True for any state other than Unchecked.
        If Not chkrepomode.CheckState = CDbl(chkrepomode.Tag) Then
            SaveRepoMode(CBool(Math.Abs(chkrepomode.CheckState)))
            needToRestartSytem = True
        End If
        If txtSwsUrl.Text <> txtSwsUrl.Tag Then
            SaveSwsUrl(txtSwsUrl.Text)
            needToRestartSytem = True
        End If

        ' A single restart message is shown even when both the repository mode and the URL
        ' changed.
        If needToRestartSytem Then SafeMsgBox("You must stop and restart ViewPoint for this change to take effect.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)

        If Not chkPhysicalOnly.CheckState = CDbl(chkPhysicalOnly.Tag) Then
            SavePhysicalOnlyFlag(Math.Abs(chkPhysicalOnly.CheckState))
            ' Also updates the in-memory PhysicalFilesOnly flag, so the change applies to this
            ' session without a restart.
            PhysicalFilesOnly = Math.Abs(chkPhysicalOnly.CheckState)  'reset flag if user clicks "OK" button
        End If
        If Not chkJoinOpt(0).CheckState = CDbl(chkJoinOpt(0).Tag) Then SaveEnsureJoin(Math.Abs(chkJoinOpt(0).CheckState))
        If Not chkJoinOpt(1).CheckState = CDbl(chkJoinOpt(1).Tag) Then SaveAutoJoin(Math.Abs(chkJoinOpt(1).CheckState))

        ' SelectedQualifier keeps the index of the first checked qualifier option, and that value
        ' is reused by UpdateAllFileBoxes below.
        For SelectedQualifier = 0 To 2
            If optQualifier(SelectedQualifier).Checked Then
                SaveFileQualifier(SelectedQualifier)
                Exit For
            End If
        Next SelectedQualifier

        If optQualification(1).Checked Then SaveQualificationPref(1) Else SaveQualificationPref(0)

        ' Both branches set the global qualification flag and then refresh the designer's file
        ' qualifiers, when a designer exists.
        If optQualification(1).Checked Then
            FileFieldQualification = True
            If Not IsNothing(objDesigner) Then objDesigner.updateFileQualifiers()
        Else
            FileFieldQualification = False
            If Not IsNothing(objDesigner) Then objDesigner.updateFileQualifiers()
        End If

        ' The twelve field-property boxes become bits 1 to 2048. For example, boxes 0, 3 and 11
        ' checked give 1+8+2048=2057; all twelve give 4095, which fits in a Short.
        For i = 0 To 11
            If chkFieldProp(i).CheckState = System.Windows.Forms.CheckState.Checked Then 'store the bit value if checkbox is checked
                curVal = curVal + newVal
            End If
            newVal = newVal * 2 'calculating next bit value
        Next i
        'save the bit string to Registry
        SaveShowFieldPropFlags(curVal)

        'User requested that the field definitions be changed on all files. This
        'code immediately deals with that request
        If chkApplyToAll.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Pushes the show, sort and qualifier values computed above to every open file box.
            If Not IsNothing(objDesigner) Then objDesigner.UpdateAllFileBoxes(lShowAttr, lSortAttr, SelectedQualifier)
        End If

        ' Save crystal settings for current system
        Const REG_REPORT_KEY As String = "SOFTWARE\SEQUEL ViewPoint\"
        Dim zReportSection As RegistryKey
        Dim Value As String

        ' The report settings are kept per system. If that system's key does not exist, the whole
        ' section is skipped without any message.
        zReportSection = Registry.CurrentUser.OpenSubKey(REG_REPORT_KEY & SystemName, True)

        If Not zReportSection Is Nothing Then
            Value = txtMaxRecs.Text 'Max number of records to preview
            zReportSection.SetValue("CRMaxRecsToPreview", Value)

            Value = lblFont.Font.Name 'Font name used to display reports
            zReportSection.SetValue("CRFontName", Value)

            Value = lblFont.Tag 'Font size used to display reports
            zReportSection.SetValue("CRFontSize", Value)

            ' The combo index is zero-based, so it is stored one higher; for example, index 0 is
            ' saved as "1".
            Value = CStr(cboPaperOrientation.SelectedIndex + 1) 'Zero based combo box
            zReportSection.SetValue("CRPaperOrient", Value)

            Value = cboPaperSize.Text 'Report paper size (Letter, A4, etc)
            zReportSection.SetValue("CRPaperSize", Value)

            ' Option 0 means the header is suppressed, stored as "Y"; otherwise "N" is stored.
            If _optRptHdr_0.Checked Then 'Report header
                Value = "Y"
            Else
                Value = "N"
            End If

            zReportSection.SetValue("CRSuppressReportHdr", Value)

            If _optGrpHdr_0.Checked Then 'Group header
                Value = "Y"
            Else
                Value = "N"
            End If
            zReportSection.SetValue("CRSuppressGroupHdr", Value)

            '***************** SEQUEL/400 EXPORT OPTIONS ********************

            If _optHTML_1.Checked Then
                Value = "4" 'HTML
            End If

            zReportSection.SetValue("CRExportHTML", Value)

            ' The Excel option stores "5"; otherwise "8" is stored for comma-delimited output.
            If _optExcel_0.Checked Then
                Value = "5" 'Excel
            Else
                Value = "8" 'comma delimited file
            End If
            zReportSection.SetValue("CRExportXLS", Value)

        End If

        ' Prompt for default product library change (only for AS/400)
        If cboProdLib.Visible AndAlso dftConnection.DftAllowCmd Then
            If StrComp(curProdLib, cboProdLib.Text, CompareMethod.Text) Then
                Dim myMsg As String
                Dim myResp As MsgBoxResult

                myMsg = "Are you sure you want to change the SEQUEL " & "product library from " & curProdLib & " to " & cboProdLib.Text & "?"

                myResp = SafeMsgBox(myMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "SEQUEL Product Library", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)

                ' Only a Yes answer saves the library and shows the restart notice.
                If Not ((myResp = MsgBoxResult.No) Or (myResp = MsgBoxResult.Cancel)) Then
                    Call SaveProductLibrary((dftConnection.SystemName), (cboProdLib.Text)) 'save to registry if changed

                    SafeMsgBox("You must restart ViewPoint for this change to take effect.", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)

                End If

            End If
        End If

        ' The form closes only after every setting has been written.
        Me.Close()

    End Sub
    ''' <summary>
    ''' Walks two levels below the web server key and returns each grandchild path with the
    ''' HKEY_CURRENT_USER prefix stripped. This matches the relative form passed to
    ''' TrimRecentListQty for system keys. If the top key is missing, an empty list is returned; if
    ''' an error is raised, the Catch logs it and the entries gathered so far are returned.
    ''' </summary>
    Private Function GetListOfRepositoryRegKeys() As List(Of String)
        Dim keylist As New List(Of String)
        Try
            Dim rgTopKey As RegistryKey
            rgTopKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Sequel ViewPoint\SequelWebServer", True)
            If rgTopKey Is Nothing Then
                Return keylist
            End If
            Dim tgsubkeyNames As String() = rgTopKey.GetSubKeyNames()
            Dim tgsubkeyName As String
            For Each tgsubkeyName In tgsubkeyNames
                Dim tgRegSubKey As RegistryKey = rgTopKey.OpenSubKey(tgsubkeyName)
                Dim subkeyNames As String() = tgRegSubKey.GetSubKeyNames()
                Dim subkeyName As String
                For Each subkeyName In subkeyNames
                    keylist.Add(Replace(tgRegSubKey.ToString & "\" & subkeyName, "HKEY_CURRENT_USER\", ""))
                Next
            Next
        Catch ex As Exception
            DebugPrint("Error in GetListOfRepositoryRegKeys")
        End Try
        Return keylist
    End Function

	Private Sub cmdShowCustom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowCustom.Click
		Call frmCustomLibl.ShowCustomLibl(SystemName)
	End Sub
End Class
