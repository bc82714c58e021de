' Edits the subtotal settings of a view object passed in by a viewer form. ShowForm copies each
' view column into a grid row (checkbox, heading text, function) and into a group-field combo,
' loads the Subtotals flags into check boxes, and shows the form over its parent. OK writes the
' controls back onto the columns and Subtotals, may persist them, and asks the viewer to
' recompute; Cancel closes without writing. Grid rows and combo entries map to columns by
' position: column c is grid row c-1 and combo index c, with index 0 reserved for "(None)". Event
' handlers keep the subtotal box, group combo and row ticks in step.
Imports SEQUEL.Data


Public Class frmSubtotals

    ''' <summary>
    ''' Set by ShowForm and later read and modified by SaveInterfaceToClass, so ShowForm must run
    ''' before OK is clicked.
    ''' </summary>
    Private tmpViewObj As SEQUELobject
    Private myFrmViewer As frmViewer

    Public Sub ShowForm(ByRef parent As Form, ByRef ViewObj As SEQUELobject)
        Try

            ' The parent is converted to frmViewer here; if that conversion fails, the catch below
            ' logs it and the form is never shown.
            myFrmViewer = parent
            tmpViewObj = ViewObj
            ' The save option appears only for a design-mode view that is neither run as SQL nor
            ' read-only, on a connection that can save subtotals; otherwise Save is later forced
            ' to False.
            If myFrmViewer.mbFromDesign AndAlso (tmpViewObj.RunUsingSQL = False And tmpViewObj.ViewReadOnly = False) _
                    AndAlso tmpViewObj.SEQUELconnection.CanSaveSubtotals Then
                chkSave.Visible = True
                chkSave.Checked = tmpViewObj.Subtotals.Save
            End If
            'center form on the parent
            Left = parent.Left + (parent.Width - Width) / 2
            ' Centers the form: a parent at left 100 with width 800 and a form width of 400 give a
            ' left of 100 + 200 = 300.
            Top = parent.Top + (parent.Height - Height) / 2
            ' size the grid
            Dim ColumnCount As Integer
            Dim myColumn As SEQUELcolumn
            ' Add rows

            ColumnCount = tmpViewObj.SEQUELcolumns.count
            Dim c As Integer
            Dim fld As String = ""
            'Set groupfield matching subtotals in vieDeFObj
            Dim groupfld As Integer = 0
            cboGroupField.Items.Clear()
            ' Adds one grid row per view column before the loop fills them by index.
            grdFields.Rows.Add(ColumnCount)
            cboGroupField.Items.Add("(None)")
            Dim bSubtotals As Boolean = False
            For c = 1 To ColumnCount
                myColumn = tmpViewObj.SEQUELcolumns(c)
                ' Joins the non-empty heading levels with spaces, so headings "Unit", "Price", ""
                ' give "Unit Price"; a column with no heading falls back to its display name.
                If myColumn.ColumnHeading3.Length > 0 Then
                    fld = myColumn.ColumnHeading1 & " " & myColumn.ColumnHeading2 & " " & myColumn.ColumnHeading3
                ElseIf myColumn.ColumnHeading2.Length > 0 Then
                    fld = myColumn.ColumnHeading1 & " " & myColumn.ColumnHeading2
                ElseIf myColumn.ColumnHeading1.Length > 0 Then
                    fld = myColumn.ColumnHeading1
                Else
                    fld = myColumn.ColumnDisplayName
                End If

                cboGroupField.Items.Add(fld)

                ' Because "(None)" sits at combo index 0, the 1-based column number also serves as
                ' the combo index of the group field.
                If tmpViewObj.Subtotals.GroupField = myColumn.ColumnName Then groupfld = c

                grdFields.Rows(c - 1).Cells(1).Value = fld

                If Not myColumn.SubtotalFunction Is Nothing Then
                    bSubtotals = True
                    grdFields.Rows(c - 1).Cells(0).Value = True
                    grdFields.Rows(c - 1).Cells(2).Value = myColumn.SubtotalFunction
                    ' Only a column with a function is ticked; the selection set here is
                    ' overwritten after the loop.
                    cboGroupField.SelectedIndex = c
                End If

            Next c

            If bSubtotals Then
                ' A groupfld of 0 selects "(None)" and leaves the subtotal box unticked.
                cboGroupField.SelectedIndex = groupfld    '12/2/2011
                chkGrandTotals.Checked = tmpViewObj.Subtotals.GrandTotal
                chkSubtotals.Checked = (groupfld <> 0)
                chkTotalsAbove.Checked = tmpViewObj.Subtotals.TotalsAbove
                chkTotalsBelow.Checked = tmpViewObj.Subtotals.TotalsBelow
            Else
                'no subtotal fields set, anticipate a new definition
                cboGroupField.SelectedIndex = 1
                chkGrandTotals.Checked = True
                chkSubtotals.Checked = True
                chkTotalsAbove.Checked = False
                chkTotalsBelow.Checked = True
            End If

            ' display
            Me.Show(parent)

        Catch ex As Exception
            ' Errors are only logged, so a failure leaves the form unshown and the view object
            ' unchanged.
            DebugPrint("Error in frmSubtotals.ShowForm")
            DebugPrint(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Resets controls only; the view object is untouched until OK is clicked.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            'uncheck all fields and clear functions
            chkGrandTotals.Checked = False
            cboGroupField.SelectedIndex = 0
            chkSubtotals.Checked = False
            Dim i As Integer
            For i = 0 To grdFields.Rows.Count - 1
                grdFields.Rows(i).Cells(0).Value = False
                grdFields.Rows(i).Cells(2).Value = ""
            Next i

            chkTotalsAbove.Checked = False
            chkTotalsBelow.Checked = False

        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.cmdClear_Click")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'update class from interface info
        SaveInterfaceToClass()
        ' Settings are written first so the viewer recomputes from the updated view object.
        myFrmViewer.DoSubtotals(False)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub SaveInterfaceToClass()
        'Fill the subtotal parameters
        Try
            tmpViewObj.Subtotals.GrandTotal = chkGrandTotals.Checked
            If chkSubtotals.Checked Then
                ' The combo index is used directly as the 1-based column index, e.g. index 3 picks
                ' column 3.
                tmpViewObj.Subtotals.GroupField = tmpViewObj.SEQUELcolumns(cboGroupField.SelectedIndex).ColumnName
            Else
                tmpViewObj.Subtotals.GroupField = ""
            End If
            tmpViewObj.Subtotals.TotalsAbove = chkTotalsAbove.Checked
            tmpViewObj.Subtotals.TotalsBelow = chkTotalsBelow.Checked
            ' Save can be True only when the save box was made visible in ShowForm.
            tmpViewObj.Subtotals.Save = chkSave.Visible And chkSave.Checked

            'check existing columns for subtotal fields. If checked, set
            'the subtotal function
            Dim i As Integer
            Dim myColumn As SEQUELcolumn
            Dim row As DataGridViewRow

            For i = 1 To tmpViewObj.SEQUELcolumns.count
                myColumn = tmpViewObj.SEQUELcolumns(i)
                'find field in grid
                row = grdFields.Rows(i - 1)
                ' An unticked row sets the function to Nothing, which ShowForm reads as no
                ' subtotal for that column.
                If row.Cells(0).Value = True Then
                    myColumn.SubtotalFunction = CStr(row.Cells(2).Value)
                Else
                    myColumn.SubtotalFunction = Nothing
                End If

            Next i

            'save the subtotal settings
            If tmpViewObj.Subtotals.Save Then tmpViewObj.Subtotals.SaveToUserSpace()

        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.SaveInterfaceToClass")
        End Try
    End Sub

    Private Sub chkSubtotals_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubtotals.CheckedChanged
        'select an item in the cboGroupField list
        Try
            ' Reacting only when the user is on this control keeps programmatic changes, including
            ' those made by the combo's handler, from bouncing back.
            If Me.ActiveControl Is chkSubtotals Then
                If chkSubtotals.Checked Then
                    ' Ticking picks the first column as the group field; unticking picks "(None)".
                    cboGroupField.SelectedIndex = 1
                Else
                    cboGroupField.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.chkSubtotals_CheckedChanged")
        End Try

    End Sub

    Private Sub cboGroupField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroupField.SelectedIndexChanged
        'select chSubtotals.Checked
        Try
            If Me.ActiveControl Is cboGroupField Then
                ' Choosing "(None)" unticks subtotals; choosing any column ticks it.
                If cboGroupField.SelectedIndex = 0 Then
                    chkSubtotals.Checked = False
                Else
                    chkSubtotals.Checked = True
                End If
            End If

        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.cboGroupField_SelectedINdexChanged")
        End Try

    End Sub

    Private Sub grdFields_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFields.CellContentClick
        'Set the function to sum if checked
        Try
            Dim cell As DataGridViewCell = grdFields.CurrentCell
            If cell.ColumnIndex = 0 Then
                ' EditedFormattedValue gives the checkbox state the click is producing, before it
                ' is committed; ticking sets "Sum" and unticking blanks the function.
                If cell.EditedFormattedValue = True Then
                    grdFields.Rows(cell.RowIndex).Cells(2).Value = "Sum"
                Else
                    grdFields.Rows(cell.RowIndex).Cells(2).Value = ""
                End If
            End If
            cell = Nothing
        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.grdFields_CellContentClick")
        End Try
    End Sub

    'Add Event Listener for combobox
    Private Sub grdFields_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdFields.EditingControlShowing
        ' Only combo-box editors get the handler, which removes itself after its first selection
        ' change.
        Dim comboBox As ComboBox = TryCast(e.Control, ComboBox)
        If comboBox IsNot Nothing Then
            AddHandler comboBox.SelectedIndexChanged, AddressOf editingComboBox_SelectedIndexChanged
        End If
    End Sub

    Private Sub editingComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim aComboBox As ComboBox = TryCast(sender, ComboBox)
            If aComboBox IsNot Nothing Then
                ' Picking any item past the first from the function list ticks the row, so the
                ' choice is kept by SaveInterfaceToClass.
                If aComboBox.SelectedIndex > 0 Then
                    If grdFields.Rows(grdFields.CurrentCell.RowIndex).Cells(0).Value = False Then
                        grdFields.Rows(grdFields.CurrentCell.RowIndex).Cells(0).Value = True
                    End If
                End If
                RemoveHandler aComboBox.SelectedIndexChanged, AddressOf editingComboBox_SelectedIndexChanged
            End If
        Catch ex As Exception
            DebugPrint("Error in frmSubtotals.editingComboBox_SelectedIndexChanged")
        End Try
    End Sub

End Class
