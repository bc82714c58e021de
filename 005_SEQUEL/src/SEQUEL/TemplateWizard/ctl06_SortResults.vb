' Shows a wizard page where the user picks which selected view fields sort the results, their
' sequence and their sort type. Each grid row maps, through its Tag, to an index in the shared
' baseViewFieldsList, and the fields hold the state: a SortOrder of -1 means unsorted, otherwise
' it is a 1-based position. Grid edits change SortOrder values on the fields, and rows are then
' reloaded from them. The navigation checks copy grid values back into the fields before the
' wizard moves, and the Sequence dropdown is rebuilt before each row load so its choices match the
' count of sorted fields.
Imports SEQUEL.WizardFramework

Namespace SEQUEL.TemplateWizard
Public Class ctl06_SortResults
    Implements IWizardPage

#Region " Properties "

    Public Event ButtonsEnabledChange() Implements WizardFramework.IWizardPage.ButtonsEnabledChange


    Public Property NextButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.NextButtonEnabled

    Public Property BackButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.BackButtonEnabled

    Public Property FinishButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.FinishButtonEnabled

    Public Property FinishButtonText() As String Implements WizardFramework.IWizardPage.FinishButtonText


#End Region
    ''' <summary>
    ''' Disposes the control and always reports success to the wizard.
    ''' </summary>
    Public Function Remove() As Boolean Implements WizardFramework.IWizardPage.Remove
        MyBase.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Navigation is never blocked; reading this property is what flushes the grid values into the
    ''' fields.
    ''' </summary>
    Public ReadOnly Property OkToMoveNext() As Boolean Implements IWizardPage.OkToMoveNext
        Get
            updateSelectedFields()
            Return (True)
        End Get
    End Property
    Public ReadOnly Property OkToMovePrevious() As Boolean Implements IWizardPage.OkToMovePrevious
        Get
            updateSelectedFields()
            Return (True)
        End Get
    End Property
    Public ReadOnly Property OkToFinish() As Boolean Implements WizardFramework.IWizardPage.OkToFinish
        Get
            updateSelectedFields()
            Return (True)
        End Get
    End Property
    ''' <summary>
    ''' Returns a confirmation prompt only when RunUsingSQL is set; otherwise it returns an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property OkToCancel() As String Implements WizardFramework.IWizardPage.OkToCancel
        Get
            If wizCls.NewSequelObject.RunUsingSQL Then
                Return ("Do you want to discard this Template?")
            Else
                Return ("")
            End If
        End Get
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadUI()
    End Sub

    Private Sub LoadUI()
        Me.Dock = DockStyle.Fill
        Me.BackButtonEnabled = True
        Me.NextButtonEnabled = True
        Me.FinishButtonEnabled = True
        Me.FinishButtonText = "Finish"
        ClearUI()

        ' The outer loop emits rows in SqColIndex order 1 to Count, so unselected fields and
        ' fields whose SqColIndex falls outside that range get no row.
        For i As Integer = 1 To baseViewFieldsList.Count
            For Each item In baseViewFieldsList
                If item.Selected Then
                    If item.SqColIndex = i Then
                        Dim rowIdx As Integer = grdOrderBy.Rows.Add(False, "", item.FieldDisplayName)
                        ' The Tag stores the list index, which every later handler uses to find
                        ' the row's field.
                        grdOrderBy.Rows(rowIdx).Tag = baseViewFieldsList.IndexOf(item)
                        Dim tmpFld As view_field = item
                        LoadRowValues(grdOrderBy.Rows(rowIdx), tmpFld)
                    End If
                End If
            Next

        Next
    End Sub
    Private Sub ClearUI()
        grdOrderBy.Rows.Clear()
    End Sub
    ''' <summary>
    ''' For every field with a row, copies Sequence and SortType from the grid, but only when the
    ''' field is already sorted, so unsorted fields keep -1.
    ''' </summary>
    Private Sub updateSelectedFields()
        For Each item In baseViewFieldsList
            Dim i As Integer = baseViewFieldsList.IndexOf(item)
            For Each row As DataGridViewRow In grdOrderBy.Rows
                If row.Tag = i Then
                    If item.SortOrder > -1 Then
                        item.SortOrder = row.Cells("Sequence").Value
                        item.SortType = row.Cells("SortType").Value
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Raising the event lets the wizard host re-read the button properties.
    ''' </summary>
    Private Sub checkButtons()
        NextButtonEnabled = True
        FinishButtonEnabled = True
        RaiseEvent ButtonsEnabledChange()
    End Sub
    ''' <summary>
    ''' Sequence comes back from the combo cell as a string and is converted implicitly into
    ''' SortOrder.
    ''' </summary>
    Private Sub SaveRowValues(ByVal row As DataGridViewRow, ByRef fld As view_field)
        If fld.SortOrder > -1 Then
            fld.SortOrder = row.Cells("Sequence").Value
            fld.SortType = row.Cells("SortType").Value
        End If
    End Sub
    ''' <summary>
    ''' Reloads every row from its field, used after a change that renumbers several fields at once.
    ''' </summary>
    Private Sub LoadRowValues()
        For Each row As DataGridViewRow In grdOrderBy.Rows
            LoadRowValues(row, baseViewFieldsList(row.Tag))
        Next
    End Sub
    ''' <summary>
    ''' Refreshes the dropdown first, because a combo cell value must be one of its column's items;
    ''' a sorted field at position 3 needs "3" in the list.
    ''' </summary>
    Private Sub LoadRowValues(ByVal row As DataGridViewRow, ByRef fld As view_field)
        'updates sequence dropdown box to make sure it shows the correct number of
        'selected items and available options
        updateSequenceDropdown(False)

        If fld.SortOrder > -1 Then
            row.Cells("Selected").Value = True
            row.Cells("Sequence").Value = fld.SortOrder.ToString

            row.Cells("SortType").Value = fld.SortType
            'Need to save values
            SaveRowValues(row, fld)
        Else
            row.Cells("Selected").Value = False
            row.Cells("Sequence").Value = ""

            row.Cells("SortType").Value = ""

        End If
    End Sub

    ''' <summary>
    ''' An unsorted row gets one extra choice, count plus one, so picking a sequence can append it
    ''' to the end.
    ''' </summary>
    Private Sub grdOrderBy_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdOrderBy.CellBeginEdit

        'get current row fld
        If grdOrderBy.CurrentCell.OwningColumn.Name = "Sequence" Then
            'If fld is not currently selected, 
            If baseViewFieldsList(grdOrderBy.CurrentRow.Tag).SortOrder < 0 Then
                '=>update sequence dropdown using boolean = true to add a space as option
                updateSequenceDropdown(True)
            Else
                'else update sequence dropdown using boolean = false
                updateSequenceDropdown(False)
            End If
        End If
    End Sub

    Private Sub grdOrderBy_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOrderBy.CurrentCellDirtyStateChanged
        ' The static flag blocks reentry, since EndEdit and the value writes in LoadRowValues can
        ' raise this event again while it is still running.
        Static runOnce As Boolean = False
        If Not runOnce Then
            runOnce = True
            Try

                Dim row As DataGridViewRow = grdOrderBy.CurrentCell.OwningRow
                Dim fld As view_field = baseViewFieldsList(row.Tag)
                ' Committing the edit at once makes a checkbox or dropdown change take effect
                ' without leaving the cell.
                grdOrderBy.EndEdit()

                Select Case grdOrderBy.CurrentCell.OwningColumn.Name
                    Case "Selected"

                        ' Checking appends the field at the end; with two fields already sorted it
                        ' becomes 3.
                        If grdOrderBy.CurrentCell.Value = True Then
                            'Append field to order by
                            fld.SortOrder = getSortedFieldCount() + 1
                            LoadRowValues(row, fld)
                        Else
                            'Remove field from sort order
                            removeSortedField(fld)
                            fld.SortOrder = -1
                            LoadRowValues()
                        End If
                    ' The other fields are renumbered, so every row is reloaded, not just this
                    ' one.
                    Case "Sequence"
                        '       Change the sort order sequence 
                        Dim newOrder As Integer = CInt(grdOrderBy.CurrentCell.Value)
                        updateSequence(fld, newOrder)
                        LoadRowValues()
                    Case "SortType"
                        'Change the sort type 
                        fld.SortType = grdOrderBy.CurrentCell.Value
                        'Make sure field is sorted
                        If fld.SortOrder < 0 Then
                            fld.SortOrder = getSortedFieldCount() + 1
                        End If
                        LoadRowValues(row, fld)
                End Select

            Catch ex As Exception

            End Try
            runOnce = False
        End If
    End Sub

    ''' <summary>
    ''' Handling the event with an empty body keeps the grid from showing its default error dialog.
    ''' </summary>
    Private Sub grdOrderBy_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdOrderBy.DataError

    End Sub
    ''' <summary>
    ''' Counts sorted fields across the whole list, including any that have no row in the grid.
    ''' </summary>
    Private Function getSortedFieldCount() As Integer
        Dim count As Integer = 0
        For Each item In baseViewFieldsList
            If item.SortOrder > -1 Then count += 1
        Next
        Return count
    End Function

    ''' <summary>
    ''' Closes the gap left by fld: with A=1, B=2, C=3, removing B turns C into 2.
    ''' </summary>
    Private Sub removeSortedField(ByRef fld As view_field)
        For Each item In baseViewFieldsList
            If item IsNot fld Then
                If item.SortOrder > fld.SortOrder Then item.SortOrder -= 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' An unsorted field is first placed at count plus one, so the shift below treats it as moving
    ''' up from the end.
    ''' </summary>
    Private Sub updateSequence(ByRef fld As view_field, ByVal newOrder As Integer)

        Dim increment As Integer = 1
        'Check to see if everything is sorted
        'If last item, youwont be sorted yet
        If fld.SortOrder < 0 Then fld.SortOrder = getSortedFieldCount() + 1

        Dim oldOrder As Integer = fld.SortOrder
        Dim start As Integer
        Dim finish As Integer

        ' Moving B from 2 to 4 among A=1, B=2, C=3, D=4 shifts the range 2 to 4 down by one,
        ' giving B=1, C=2, D=3, and then B is set to 4.
        If newOrder > oldOrder Then
            'Moving up the list (ie 2 to 4)
            increment = -1
            start = oldOrder
            finish = newOrder
        Else
            ' Moving D from 4 to 2 shifts the range 2 to 4 up by one, giving B=3, C=4, D=5, and
            ' then D is set to 2.
            increment = 1
            start = newOrder
            finish = oldOrder
        End If

        ' The moved field falls inside the range too, and its interim value is overwritten
        ' afterwards.
        For Each item In baseViewFieldsList
            If item.SortOrder > -1 AndAlso _
                item.SortOrder >= start And _
                item.SortOrder <= finish Then
                item.SortOrder += increment
            End If
        Next
        fld.SortOrder = newOrder
    End Sub

    ''' <summary>
    ''' Items are strings from 1 to the sorted count, which matches the string SortOrder values
    ''' written into the Sequence cells.
    ''' </summary>
    Private Sub updateSequenceDropdown(Optional ByVal AddOne As Boolean = False)
        Sequence.Items.Clear()
        Dim max As Integer = getSortedFieldCount()
        For i As Integer = 1 To max
            Sequence.Items.Add(i.ToString)
        Next
        If AddOne Then
            max += 1
            Sequence.Items.Add(max.ToString)
        End If
    End Sub

    Private Sub grdOrderBy_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdOrderBy.EditingControlShowing

    End Sub
End Class
End Namespace
