' Lists every view definition held by the shared XML data manager in a grid, one row per view, and
' lets the user act on the selected view. ShowDialog fills _viewDefs and the grid before the form
' appears, and each row's Tag carries its definition object so the button and cell handlers can
' get it back. The actions are: jump to the view's range in Excel, delete the view together with
' its sheet data and named ranges, unlink it, clear its extendable area, edit its maximum rows or
' repository name, or pick its columns. Edits that change how a view is filled re-run the view.
' The prompt-on-open checkbox summarizes that flag across all views and is written back only when
' Cancel is clicked.
Imports Microsoft.Office.Interop

Public Class frmViewReferences

    ''' <summary>
    ''' Set on each ShowDialog call. LoadGrid and the Cancel write-back both loop over it, and
    ''' Delete removes the deleted view from it.
    ''' </summary>
    Private _viewDefs As List(Of XmlDataManagerClass.ViewDefinition)

    ''' <summary>
    ''' The list is loaded and the grid filled before the base dialog is shown, and a False from
    ''' LoadGrid returns Abort without showing the form.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As System.Windows.Forms.DialogResult

        _viewDefs = Common.XmlDataManager.AllViewDefs

        If Not LoadGrid() Then
            Return DialogResult.Abort
        End If

        Return MyBase.ShowDialog(owner)

    End Function

    Private Function LoadGrid() As Boolean

        grdRefs.Rows.Clear()
        ' Fill mode lets the description column take whatever width the other columns leave.
        grdRefs.Columns("colDesc").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Dim checkedCount As Integer = 0
        Dim totalCount As Integer = 0

        ' The two counters decide the checkbox's three-way state after the loop.
        For Each viewDef As XmlDataManagerClass.ViewDefinition In _viewDefs
            totalCount += 1
            If viewDef.PromptOnOpen Then checkedCount += 1
            ' Rows.Add() returns the new row's index, and indexing Rows with it gives the row
            ' object whose Index and Tag are used below.
            Dim gridRow As DataGridViewRow = grdRefs.Rows(grdRefs.Rows.Add())
            grdRefs.Item("colSys", gridRow.Index).Value = viewDef.System
            grdRefs.Item("colName", gridRow.Index).Value = viewDef.ViewName
            grdRefs.Item("colLib", gridRow.Index).Value = viewDef.Library
            grdRefs.Item("colRepoName", gridRow.Index).Value = viewDef.RepoName
            grdRefs.Item("colRepoPath", gridRow.Index).Value = viewDef.RepoFilePath
            grdRefs.Item("colType", gridRow.Index).Value = viewDef.ViewType
            grdRefs.Item("colDesc", gridRow.Index).Value = viewDef.ViewDesc
            grdRefs.Item("colSheet", gridRow.Index).Value = viewDef.SheetName
            grdRefs.Item("colRange", gridRow.Index).Value = viewDef.RangeAddress
            grdRefs.Item("colNumRows", gridRow.Index).Value = viewDef.MaxNumberOfRecords
            grdRefs.Item("colNumCol", gridRow.Index).Value = viewDef.RangeColumnCount
            grdRefs.Item("colHeaders", gridRow.Index).Value = viewDef.IncludeHeaderRow
            grdRefs.Item("colExtendArea", gridRow.Index).Value = viewDef.DynamicColumnsRange
            ' A count of zero means no column restriction, so 0 shows as "All" and 3 shows as "3".
            Dim ColumnSelection As String = If(viewDef.SelectedColumnCount = 0, "All", viewDef.SelectedColumnCount.ToString)
            grdRefs.Item("colColumnSelection", gridRow.Index).Value = ColumnSelection

            ' The handlers read this Tag to get the definition without searching _viewDefs.
            gridRow.Tag = viewDef
        Next

        ' For example, 3 views with 1 prompting gives Indeterminate, 3 of 3 gives Checked, and an
        ' empty list gives Unchecked.
        If totalCount = 0 Then
            chkPromptOnOpen.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf checkedCount = totalCount Then
            chkPromptOnOpen.CheckState = System.Windows.Forms.CheckState.Checked
        ElseIf checkedCount = 0 Then
            chkPromptOnOpen.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkPromptOnOpen.CheckState = System.Windows.Forms.CheckState.Indeterminate
        End If

        ' The repository columns only mean something in repository mode, so they are hidden
        ' otherwise.
        If Not Common.RepoModeFlag Then
            grdRefs.Columns("colRepoPath").Visible = False
            grdRefs.Columns("colRepoName").Visible = False
        End If

        Return True

    End Function

    Private Sub buttonJump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click, grdRefs.DoubleClick

        ' Only the first selected row is acted on.
        If grdRefs.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)

        Dim r As Excel.Range
        ' The worksheet is activated first because Excel cannot select a range on a sheet that is
        ' not active.
        r = Common.App.Range((Common.FixAddress(viewDef.RangeAddress)))
        r.Worksheet.Activate()
        r.Select()

    End Sub

    Private Sub buttonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Clicking Cancel is the only path that saves the checkbox to the views.
        verifyPromptOnOpenStatus()
        Me.Close()
    End Sub
    Private Sub verifyPromptOnOpenStatus()
        ' Indeterminate leaves each view's own flag as it was, while Checked or Unchecked
        ' overwrites the flag on every view still in the list.
        If chkPromptOnOpen.CheckState <> CheckState.Indeterminate Then
            ' Need to check each View there may be a difference
            For Each viewDef As XmlDataManagerClass.ViewDefinition In _viewDefs
                viewDef.PromptOnOpen = chkPromptOnOpen.Checked
            Next
        End If
    End Sub

    Private Sub buttonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If grdRefs.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If MessageBox.Show("You are about to DELETE a View." & vbCrLf & _
                       "Do you wish to continue", "Confirm Delete", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

            Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)

            ' Range.Clear removes both contents and formatting. The view's named range and every
            ' older data range name are then deleted from the workbook.
            Common.App.Range(Common.FixAddress(viewDef.RangeAddress)).Clear()

            ExcelRangeFunctions.DeleteNamedRange(viewDef.RangeName, Common.Workbook)

            For Each srcTabName As String In viewDef.OldDataRangeNames
                ExcelRangeFunctions.DeleteNamedRange(srcTabName, Common.Workbook)
            Next

            'Remove the XML from the XML Map
            Common.XmlDataManager.RemoveViewDefXml(viewDef)

            ' The view is removed from both the list and the grid, so the grid stays in step and
            ' the Cancel write-back no longer touches this view.
            _viewDefs.Remove(viewDef)
            grdRefs.Rows.Remove(grdRefs.SelectedRows(0))

        End If

    End Sub

    Private Sub buttonRemoveRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnlink.Click

        ' Removes the XML and the Library from the Workbook but does not delete worksheet data

        If grdRefs.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)

        ' Unlike Delete, this leaves the worksheet range and named ranges in place, and the
        ' definition stays in _viewDefs.
        grdRefs.Rows.Remove(grdRefs.SelectedRows(0))

        Common.XmlDataManager.RemoveViewDefXml(viewDef)

    End Sub

    Private Sub buttonDelExArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteExtendable.Click

        If grdRefs.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)

        ' An empty range string means the view has no extendable area, so the user is told and
        ' nothing changes.
        If viewDef.DynamicColumnsRange.Length = 0 Then
            MessageBox.Show("Nothing to Delete", "Confirm Delete")
            Exit Sub
        End If

        If MessageBox.Show("You are about to DELETE the View's Extendable Area." & vbCrLf & _
                        "Do you wish to continue", "Confirm Delete", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

            ' Only the definition and its grid cell are cleared here, and no worksheet cells are
            ' touched.
            viewDef.DynamicColumnsRange = ""
            grdRefs.Item("colExtendArea", grdRefs.SelectedRows(0).Index).Value = ""
        End If

    End Sub

    Private Sub grdRefs_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdRefs.CellClick
        ' A negative row index is a header click and is ignored.
        If e.RowIndex < 0 Then
            Return
        End If

        Select Case grdRefs.Columns(e.ColumnIndex).Name
            Case "colNumRows"
                ' Passing True selects the cell's whole text, so typing replaces the old count.
                grdRefs.BeginEdit(True)
            Case "colRepoName"
                Dim repoNameDialog As New frmRepoChange
            Case Else
        End Select
    End Sub
    Private Sub refreshView(ByVal viewDef As XmlDataManagerClass.ViewDefinition)
        Common.ViewDisplayHandler.RunSelectedObject(viewDef)
    End Sub

    Private Sub grdRefs_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRefs.CellEndEdit

        ' The definition comes from the selected row and the new value from the edited cell.
        Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)
        Dim newValue As Object = grdRefs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value

        ' An empty or cleared cell changes nothing and triggers no refresh.
        If newValue Is Nothing Then
            Return
        ElseIf CStr(newValue) = "" Then
            Return
        End If

        Dim okToReload As Boolean

        Select Case grdRefs.Columns(e.ColumnIndex).Name
            Case "colNumRows"
                ' Any answer other than Yes, including Cancel, puts the stored count back into the
                ' cell.
                If MessageBox.Show(String.Format( _
                        "Changing the maximum number Of rows will refresh the View data{0}Do you wsih to continue?", vbCrLf), _
                        "Change Number of Rows", MessageBoxButtons.YesNoCancel) <> Windows.Forms.DialogResult.Yes Then
                    grdRefs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = viewDef.MaxNumberOfRecords
                    Return
                End If
                ' The KeyPress filter lets only digits in, so CInt normally succeeds, for example
                ' "250" becomes 250. The view is reloaded even when the number did not change.
                If CInt(newValue) <> viewDef.MaxNumberOfRecords Then
                    viewDef.MaxNumberOfRecords = CInt(newValue)
                End If
                okToReload = True

            Case "colRepoName"
                ' Surrounding spaces are trimmed before the compare, and the reload is still
                ' requested when the name is unchanged.
                newValue = (Trim(CStr(newValue)))
                If newValue <> viewDef.RepoName Then
                    viewDef.RepoName = CStr(newValue)
                End If
                okToReload = True

            Case Else
                ' do not acknowledge change
                Return
        End Select

        If okToReload Then
            ' BeginInvoke defers the re-run until this handler has returned, so the grid finishes
            ' its edit before the view is refreshed.
            Me.BeginInvoke(Sub() refreshView(viewDef))
        End If

    End Sub

    Private Sub grdRefs_CellContentDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdRefs.CellContentDoubleClick

    End Sub

    ''' <summary>
    ''' The grid reuses one editing TextBox across cells, so the handler is removed before it is
    ''' added to avoid attaching it twice. It is also removed when a different column is edited, so
    ''' those cells accept any text.
    ''' </summary>
    Private Sub grdRefs_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles grdRefs.EditingControlShowing
        ' verify input is numeric
        If TypeOf e.Control Is TextBox AndAlso grdRefs.CurrentCell.OwningColumn.Name = "colNumRows" Then
            RemoveHandler e.Control.KeyPress, AddressOf colNumRows_KeyPress
            AddHandler e.Control.KeyPress, AddressOf colNumRows_KeyPress
        Else
            RemoveHandler e.Control.KeyPress, AddressOf colNumRows_KeyPress
        End If
    End Sub
    Private Sub colNumRows_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Digits and control keys such as Backspace pass through, and marking any other key
        ' handled discards it.
        If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) Then
            Return
        End If
        e.Handled = True

    End Sub

    Private Sub buttonColSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectColumns.Click
        ' Lets you select which columns get filled during "run"
        If grdRefs.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim viewDef As XmlDataManagerClass.ViewDefinition = CType(grdRefs.SelectedRows(0).Tag, XmlDataManagerClass.ViewDefinition)
        ' The dialog edits a clone, so cancelling leaves the real definition untouched. Only a
        ' changed SelectedColumnNames after OK is copied back, and the view is then re-run.
        Dim tempViewDef As XmlDataManagerClass.ViewDefinition = viewDef.Clone
        Dim dlg As New frmSelectColumns()
        Dim userAction As DialogResult = dlg.ShowDialog(Me, tempViewDef)
        dlg.Dispose()
        If userAction = Windows.Forms.DialogResult.OK AndAlso _
           tempViewDef.SelectedColumnNames <> viewDef.SelectedColumnNames Then
            viewDef.SelectedColumnNames = tempViewDef.SelectedColumnNames
            Common.ViewDisplayHandler.RunSelectedObject(viewDef)
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Sets up the F1 to work with this form
        If keyData = Keys.F1 Then
            ' F1 uses the active control's help keyword and falls back to the form's keyword. CInt
            ' requires the keyword to be numeric.
            Dim strTopic As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If strTopic Is Nothing OrElse strTopic.Trim().Length = 0 Then
                strTopic = HelpProvider1.GetHelpKeyword(Me)
            End If
            RibbonClass.ShowHelp(CInt(strTopic))
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    Private Sub buttonHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHelp.Click
        ' The Help button always uses the form-level keyword and ignores which control has focus.
        Dim strTopic As Integer = CInt(HelpProvider1.GetHelpKeyword(Me))
        RibbonClass.ShowHelp(strTopic)

    End Sub

    Private Sub chkPromptOnOpen_CheckedChanged(sender As Object, e As EventArgs) Handles chkPromptOnOpen.CheckedChanged

    End Sub
End Class
