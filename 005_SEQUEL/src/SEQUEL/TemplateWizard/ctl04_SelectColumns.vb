' A wizard page where the user picks columns from baseViewFieldsList into an ordered "selected"
' grid and can set an aggregate on each chosen column. The constructor fills both grids from the
' fields' Selected, SqColIndex and SelectOrder values. Each grid row's Tag holds the index of its
' field in baseViewFieldsList, and every later step relies on that link. Moving rows between grids
' and reordering them changes only the grids; updateSelectedFields writes the selection, order and
' aggregate back to the list when the wizard queries OkToMoveNext, OkToMovePrevious or OkToFinish.
' checkButtons enables Next and Finish only while at least one column is selected and raises
' ButtonsEnabledChange.
Imports SEQUEL.WizardFramework

Namespace SEQUEL.TemplateWizard
Public Class ctl04_SelectColumns
    Implements IWizardPage

#Region "Control Level Declarations"

    Public Event ButtonsEnabledChange() Implements SEQUEL.WizardFramework.IWizardPage.ButtonsEnabledChange
    Public Property NextButtonEnabled As Boolean Implements SEQUEL.WizardFramework.IWizardPage.NextButtonEnabled
    Public Property BackButtonEnabled As Boolean Implements SEQUEL.WizardFramework.IWizardPage.BackButtonEnabled
    Public Property FinishButtonEnabled As Boolean Implements SEQUEL.WizardFramework.IWizardPage.FinishButtonEnabled
    Public Property FinishButtonText As String Implements SEQUEL.WizardFramework.IWizardPage.FinishButtonText
#End Region

    ''' <summary>
    ''' Disposes the control and reports success in every case.
    ''' </summary>
    Public Function Remove() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.Remove
        MyBase.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' This getter has a side effect. With at least one selected row it commits the grids to
    ''' baseViewFieldsList before allowing the move. With an empty selection it returns False and
    ''' leaves the list untouched.
    ''' </summary>
    Public ReadOnly Property OkToMoveNext() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToMoveNext
        Get
            If grdFieldsSelected.Rows.Count > 0 Then
                updateSelectedFields()
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Going back is always allowed but still commits the grids, so an empty selected grid clears
    ''' Selected on every field.
    ''' </summary>
    Public ReadOnly Property OkToMovePrevious() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToMovePrevious
        Get
            updateSelectedFields()
            Return True
        End Get
    End Property

    Public ReadOnly Property OkToFinish() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToFinish
        Get
            If grdFieldsSelected.Rows.Count > 0 Then
                updateSelectedFields()
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' The discard prompt appears only when columns are chosen and RunUsingSQL is True; otherwise
    ''' the empty string is returned.
    ''' </summary>
    Public ReadOnly Property OkToCancel As String Implements SEQUEL.WizardFramework.IWizardPage.OkToCancel
        Get
            If grdFieldsSelected.Rows.Count > 0 And wizCls.NewSequelObject.RunUsingSQL = True Then
                Return "Do you want to discard this Template?"
            End If

            Return ""
        End Get
    End Property


#Region "Methods"


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadUI()

    End Sub

    Private Sub LoadUI()

        Dim fieldID As Integer
        Dim clsViewField As view_field

        Me.Dock = DockStyle.Fill

        ' The Back button state follows wizCls.allowTemplateSelection.
        Me.BackButtonEnabled = wizCls.allowTemplateSelection

        Me.NextButtonEnabled = False
        Me.FinishButtonEnabled = False
        Me.FinishButtonText = "Finish"

        ClearUI()

        Dim selectedFieldsUB As Integer = 0

        ' The outer loop walks positions 1 to Count and the inner loop finds the first field whose
        ' SqColIndex matches, so available rows follow SqColIndex rather than list order. For
        ' example, fields with SqColIndex 2, 3, 1 appear as the third, first, then second field. A
        ' field whose SqColIndex falls outside 1..Count is neither shown nor counted.
        For iX As Integer = 1 To baseViewFieldsList.Count
            For Each clsViewField In baseViewFieldsList

                If iX = clsViewField.SqColIndex Then


                    If clsViewField.Selected = True Then
                        selectedFieldsUB += 1
                    Else
                        fieldID = grdFieldsAvailable.Rows.Add(clsViewField.FieldDisplayName)
                        ' The list index goes into Tag, which later links the row to its
                        ' view_field.
                        grdFieldsAvailable.Rows(fieldID).Tag = baseViewFieldsList.IndexOf(clsViewField)
                    End If
                    Exit For
                End If

            Next
        Next

        ' Runs from 0 through the selected count inclusive. For each order value it inserts the
        ' first field whose SelectOrder equals it at that same position, so saved SelectOrder
        ' values rebuild the user's ordering. A value that no field carries inserts nothing.
        For iY As Integer = 0 To selectedFieldsUB
            For Each clsVf In baseViewFieldsList

                If clsVf.SelectOrder = iY Then
                    grdFieldsSelected.Rows.Insert(iY, clsVf.FieldDisplayName, clsVf.AggFunction)
                    grdFieldsSelected.Rows(iY).Tag = baseViewFieldsList.IndexOf(clsVf)

                    Exit For
                End If

            Next
        Next

        checkButtons()

    End Sub

    ''' <summary>
    ''' Only the available grid is cleared.
    ''' </summary>
    Private Sub ClearUI()

        grdFieldsAvailable.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Resets every field, then copies state from the selected-grid row whose Tag equals the
    ''' field's list index. SelectOrder becomes the row's current position and AggFunction the
    ''' AggFunc cell value. Fields with no matching row stay unselected with SelectOrder -1.
    ''' </summary>
    Private Sub updateSelectedFields()

        Dim iPos As Integer

        For Each f In baseViewFieldsList
            f.Selected = False
            f.SelectOrder = -1
            f.AggFunction = ""
            'Update all fields to selected = false and selectedOrder = -1

            iPos = baseViewFieldsList.IndexOf(f)

            For Each row As DataGridViewRow In grdFieldsSelected.Rows

                If row.Tag = iPos Then
                    f.Selected = True
                    f.SelectOrder = row.Index
                    f.AggFunction = row.Cells("AggFunc").Value

                    ' An aggregate cell left empty comes back as Nothing and is stored as the
                    ' empty string.
                    If f.AggFunction Is Nothing Then
                        f.AggFunction = ""
                    End If

                End If
            Next

        Next


    End Sub

    ''' <summary>
    ''' Keeps the Next and Finish flags in step with whether the selected grid has rows, then
    ''' notifies the wizard to refresh its buttons.
    ''' </summary>
    Private Sub checkButtons()

        If grdFieldsSelected.Rows.Count > 0 Then
            NextButtonEnabled = True
            FinishButtonEnabled = True
        Else
            NextButtonEnabled = False
            FinishButtonEnabled = False
        End If

        RaiseEvent ButtonsEnabledChange()

    End Sub


    Private Sub cmdSelectedRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectedRight.Click
        moveSelectedItemsRight()
    End Sub

    Private Sub cmdAllRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAllRight.Click
        moveAllItemsRight()
    End Sub

    Private Sub cmdSelectedLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectedLeft.Click
        moveSelectedItemsLeft()
    End Sub

    Private Sub cmdAllLeft4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAllLeft.Click
        moveAllItemsLeft()

    End Sub

    ''' <summary>
    ''' Selected rows are gathered first, because removing rows while indexing the grid would shift
    ''' later indexes. They are appended to the end of the selected grid in their available-grid
    ''' order, with Tag carried across.
    ''' </summary>
    Private Sub moveSelectedItemsRight()

        Dim selectedRows As New List(Of DataGridViewRow)

        For j As Integer = 0 To grdFieldsAvailable.Rows.Count - 1
            Dim row As DataGridViewRow = grdFieldsAvailable.Rows(j)

            If row.Selected Then
                selectedRows.Add(row)
            End If
        Next

        For Each row As DataGridViewRow In selectedRows
            grdFieldsAvailable.Rows.Remove(row)
            Dim iPos As Integer = grdFieldsSelected.Rows.Add(row)
            grdFieldsSelected.Rows(iPos).Tag = row.Tag

        Next

        grdFieldsSelected.ClearSelection()

        checkButtons()

    End Sub

    ''' <summary>
    ''' Each returned row is rebuilt from its display name alone, so its aggregate choice is
    ''' dropped, and its Tag is kept.
    ''' </summary>
    Private Sub moveSelectedItemsLeft()

        Dim selectedRows As New List(Of DataGridViewRow)

        For j As Integer = 0 To grdFieldsSelected.Rows.Count - 1
            Dim row As DataGridViewRow = grdFieldsSelected.Rows(j)

            If row.Selected Then
                selectedRows.Add(row)
            End If
        Next

        For Each row As DataGridViewRow In selectedRows
            grdFieldsSelected.Rows.Remove(row)

            Dim iPos = CType(row.Tag, Integer)

            ' The loop runs to Count inclusive so q = Count appends at the end. OrElse stops
            ' Rows(q) from being read past the last row. The row goes before the first row with a
            ' larger Tag. For example, tags 0, 2, 5 with 3 returning gives 0, 2, 3, 5, which keeps
            ' ascending order only when the grid is already ordered by Tag.
            For q As Integer = 0 To grdFieldsAvailable.Rows.Count
                If q = grdFieldsAvailable.Rows.Count OrElse grdFieldsAvailable.Rows(q).Tag > iPos Then

                    grdFieldsAvailable.Rows.Insert(q, row.Cells(0).Value)
                    grdFieldsAvailable.Rows(q).Tag = row.Tag
                    Exit For

                End If

            Next
        Next

        grdFieldsAvailable.ClearSelection()

        checkButtons()

    End Sub

    ''' <summary>
    ''' Selecting every row lets the single-row move logic handle the whole grid.
    ''' </summary>
    Private Sub moveAllItemsRight()

        grdFieldsAvailable.SelectAll()
        moveSelectedItemsRight()

    End Sub

    Private Sub moveAllItemsLeft()

        grdFieldsSelected.SelectAll()
        moveSelectedItemsLeft()

    End Sub

    ''' <summary>
    ''' Keeps the caption lined up with the selected panel when the page is resized.
    ''' </summary>
    Private Sub ctl04_SelectColumns_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        lblSelectedText.Left = pnlSelected.Left
    End Sub

    ''' <summary>
    ''' Selected rows are collected top to bottom, and each moves up one place unless it is first or
    ''' the row above is also selected. For example, A, B, C, D with B and D selected becomes B, A,
    ''' D, C, while a selected block already at the top stays put. The selection is then restored so
    ''' repeated clicks keep moving the same rows.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click

        Dim selectedRows As New List(Of DataGridViewRow)

        For j As Integer = 0 To grdFieldsSelected.Rows.Count - 1
            If grdFieldsSelected.Rows(j).Selected Then
                selectedRows.Add(grdFieldsSelected.Rows(j))
            End If
        Next

        grdFieldsSelected.ClearSelection()

        For Each row As DataGridViewRow In selectedRows
            Dim iPos As Integer = row.Index
            If iPos > 0 AndAlso Not selectedRows.Contains(grdFieldsSelected.Rows(iPos - 1)) Then
                grdFieldsSelected.Rows.Remove(row)
                grdFieldsSelected.Rows.Insert(iPos - 1, row)
                grdFieldsSelected.ClearSelection()
            End If
        Next

        grdFieldsAvailable.ClearSelection()

        For Each row As DataGridViewRow In selectedRows
            row.Selected = True
        Next

    End Sub


    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.Click

        Dim selectedRows As New List(Of DataGridViewRow)

        ' Rows are collected bottom to top, so the lowest selected row moves first and a block
        ' moves down as a unit.
        For j As Integer = grdFieldsSelected.Rows.Count - 1 To 0 Step -1

            If grdFieldsSelected.Rows(j).Selected Then
                selectedRows.Add(grdFieldsSelected.Rows(j))
            End If
        Next

        grdFieldsSelected.ClearSelection()

        For Each row As DataGridViewRow In selectedRows
            Dim iPos As Integer = row.Index
            ' A row that is last, or sits directly above another selected row, does not move.
            If iPos < grdFieldsSelected.Rows.Count - 1 AndAlso Not selectedRows.Contains(grdFieldsSelected.Rows(iPos + 1)) Then
                grdFieldsSelected.Rows.Remove(row)
                grdFieldsSelected.Rows.Insert(iPos + 1, row)
                grdFieldsSelected.ClearSelection()
            End If
        Next

        grdFieldsAvailable.ClearSelection()

        For Each row As DataGridViewRow In selectedRows
            row.Selected = True
        Next

    End Sub

    Private Sub grdFieldsAvailable_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFieldsAvailable.CellDoubleClick
        moveSelectedItemsRight()
    End Sub

    Private Sub grdFieldsSelected_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdFieldsSelected.CellBeginEdit

    End Sub

    Private Sub grdFieldsSelected_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFieldsSelected.CellDoubleClick

        moveSelectedItemsLeft()

    End Sub

    Private Sub grdFieldsAvailable_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFieldsAvailable.SelectionChanged
        ' The ActiveControl test limits this to selection made in this grid while it has focus.
        ' Changes made in code while another control is focused therefore do not clear the other
        ' grid.
        If Me.ActiveControl Is grdFieldsAvailable AndAlso grdFieldsAvailable.SelectedRows.Count > 0 Then
            grdFieldsSelected.ClearSelection()
        End If

    End Sub

    Private Sub grdFieldsSelected_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFieldsSelected.SelectionChanged
        If Me.ActiveControl Is grdFieldsSelected AndAlso grdFieldsSelected.SelectedRows.Count > 0 Then
            grdFieldsAvailable.ClearSelection()
        End If
    End Sub


    Private Sub grdFieldsSelected_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFieldsSelected.CellContentClick

    End Sub

    ''' <summary>
    ''' The aggregate list is rebuilt each time an AggFunc cell is entered, using the DataType of
    ''' the row's field found through Tag. Count, Min, Max and a blank entry are always offered. Sum
    ''' and Avg are added only for binary, float, packed and zoned types, and the blank entry lets
    ''' the user remove an aggregate.
    ''' </summary>
    Private Sub grdFieldsSelected_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFieldsSelected.CellEnter

        If grdFieldsSelected.Columns(e.ColumnIndex).Name = "AggFunc" Then

            Dim Cell As DataGridViewComboBoxCell = grdFieldsSelected.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Cell.Items.Clear()


            Dim isNumber As Boolean = True

            Select Case baseViewFieldsList.Item(grdFieldsSelected.Rows(e.RowIndex).Tag).DataType
                Case view_field.enum_dataType.COLUMN_BINARY, view_field.enum_dataType.COLUMN_FLOAT, view_field.enum_dataType.COLUMN_PACKED, view_field.enum_dataType.COLUMN_ZONED
                    isNumber = True

                Case Else
                    isNumber = False
            End Select


            Cell.Items.Add("Count")

            If isNumber = True Then
                Cell.Items.Add("Sum")
                Cell.Items.Add("Avg")
            End If

            Cell.Items.Add("Min")
            Cell.Items.Add("Max")
            Cell.Items.Add("")

        End If
    End Sub

#End Region



End Class
End Namespace
