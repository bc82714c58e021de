' Shows one grid row per field of the view so the user can tick fields and give each a connector,
' condition and test value as a filter. Each row's Tag holds the index of its field in
' baseViewFieldsList, which is how every handler finds the view_field behind a row. LoadRowValues
' copies a field's filter into its row and SaveRowValues copies it back. updateSelectedFields
' copies every row into the fields whenever the wizard asks to move or finish. checkAndOr keeps
' the first ticked row's connector as "AND" or blank, depending on whether the base SQL already
' has a Where clause.
Namespace SEQUEL.TemplateWizard
Public Class ctl05_Filters
    Implements SEQUEL.WizardFramework.IWizardPage

    ''' <summary>
    ''' Set in LoadUI when the base object's Where clause text is non-empty; checkAndOr and the
    ''' AndOr drop-down use it to pick "AND" or blank for the first ticked row.
    ''' </summary>
    Private ExistingWhereClause As Boolean = False

#Region "Implement IWizardPage"

    Public Event ButtonsEnabledChange() Implements SEQUEL.WizardFramework.IWizardPage.ButtonsEnabledChange
    Public Property NextButtonEnabled() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.NextButtonEnabled

    Public Property BackButtonEnabled() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.BackButtonEnabled

    Public Property FinishButtonEnabled() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.FinishButtonEnabled

    Public Property FinishButtonText() As String Implements SEQUEL.WizardFramework.IWizardPage.FinishButtonText

    ''' <summary>
    ''' Disposes the page and reports success every time.
    ''' </summary>
    Public Function Remove() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.Remove
        Me.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Each navigation check first copies the grid into the fields, so the filters are current when
    ''' the page is left, and then always allows the move.
    ''' </summary>
    Public ReadOnly Property OkToMoveNext() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToMoveNext
        Get
            updateSelectedFields()
            Return True
        End Get
    End Property

    Public ReadOnly Property OkToMovePrevious() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToMovePrevious
        Get
            updateSelectedFields()
            Return True
        End Get
    End Property

    Public ReadOnly Property OkToFinish() As Boolean Implements SEQUEL.WizardFramework.IWizardPage.OkToFinish
        Get
            updateSelectedFields()
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Asks for confirmation only when RunUsingSQL is set on the new object; an empty string is
    ''' returned otherwise.
    ''' </summary>
    Public ReadOnly Property OkToCancel() As String Implements SEQUEL.WizardFramework.IWizardPage.OkToCancel
        Get
            If wizCls.NewSequelObject.RunUsingSQL Then
                Return "Do you want to discard this Template?"
            Else
                Return ""
            End If
        End Get
    End Property


#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        LoadUI()
    End Sub

    ''' <summary>
    ''' Runs once from the constructor, after InitializeComponent has created the grid columns that
    ''' the rows are filled into.
    ''' </summary>
    Private Sub LoadUI()
        Me.Dock = DockStyle.Fill
        Me.BackButtonEnabled = True
        Me.NextButtonEnabled = True
        Me.FinishButtonEnabled = True
        Me.FinishButtonText = "Finish"

        ClearUI()

        ' The outer loop walks positions 1 to Count and the inner loop adds the field whose
        ' SqColIndex equals that position, so rows follow SqColIndex rather than list order. For
        ' example, SqColIndex values 2, 1, 3 put the second list item first. A field whose
        ' SqColIndex is outside 1..Count gets no row.
        For i As Integer = 1 To baseViewFieldsList.Count

            For Each vfld As view_field In baseViewFieldsList
                If vfld.SqColIndex = i Then ' Add display names out of sorted order
                    Dim rowNum As Integer = grdFilter.Rows.Add(New Object() {False, "", vfld.FieldDisplayName})
                    ' Every handler reads this index back with CInt(row.Tag), so rows and list
                    ' must stay in step.
                    grdFilter.Rows(rowNum).Tag = baseViewFieldsList.IndexOf(vfld)
                    ' Restores any filter already stored on the field, so earlier choices reappear
                    ' in the row.
                    LoadRowValues(grdFilter.Rows(rowNum), vfld)
                End If
            Next
        Next

        ExistingWhereClause = (wizCls.BaseSequelObject.SQLclause(SEQUEL.Data.SQLClauseType.clwhere).Length > 0)

        Me.lblInstructions.Text = "Filter view results by selecting fields and test values."

        If ExistingWhereClause Then
            Me.lblInstructions.Text += vbNewLine & "Any filter conditions will be added after the existing Where clause."
        End If

    End Sub

    Private Sub ClearUI()
        grdFilter.Rows.Clear()
    End Sub

    ''' <summary>
    ''' For each field, finds the rows tagged with its index and stores the tick state. The
    ''' connector, condition and test value are copied only for ticked rows, so an unticked field
    ''' keeps its last values.
    ''' </summary>
    Private Sub updateSelectedFields()
        For Each vfld As view_field In baseViewFieldsList
            Dim Index As Integer = baseViewFieldsList.IndexOf(vfld)

            For Each row As DataGridViewRow In grdFilter.Rows
                If row.Tag = Index Then
                    vfld.Filter.Selected = CBool(row.Cells("Selected").Value)
                    If vfld.Filter.Selected Then
                        vfld.Filter.AndOr = CStr(row.Cells("AndOr").Value)
                        ' A blank connector is stored as "AND", so every selected filter carries a
                        ' connector even when the grid shows blank for the first row.
                        If vfld.Filter.AndOr = "" Then vfld.Filter.AndOr = "AND"
                        vfld.Filter.Condition = CStr(row.Cells("Condition").Value)
                        vfld.Filter.TestValue = CStr(row.Cells("TestValue").Value)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns off Next and Finish and raises ButtonsEnabledChange so the host can refresh its
    ''' buttons.
    ''' </summary>
    Private Sub checkButtons()
        NextButtonEnabled = False
        FinishButtonEnabled = False
        RaiseEvent ButtonsEnabledChange()
    End Sub

    Private Sub grdFilter_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFilter.CellContentClick
        Try
            If Me.grdFilter.Columns(e.ColumnIndex).Name = "Selected" Then
                Dim row As DataGridViewRow = Me.grdFilter.Rows(e.RowIndex)
                Dim vfld As view_field = baseViewFieldsList.Item(CInt(row.Tag))
                ' Commits the checkbox edit first; without it the cell Value would still hold the
                ' state from before the click.
                Me.grdFilter.EndEdit()
                If CType(Me.grdFilter.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell).Value = True Then
                    'The field was checked so set it to true and load row values
                    vfld.Filter.Selected = True
                    LoadRowValues(row, vfld)
                Else
                    'Otherwise the field is not checked so set it to false and set the values
                    vfld.Filter.Selected = False
                    ' With Selected now False, this saves no filter values and only reruns
                    ' checkAndOr; the Load that follows blanks the cells.
                    SaveRowValues(row, vfld)
                    LoadRowValues(row, vfld)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ByRef fld lets the field's filter be written in place; the filter values are copied only
    ''' while the field is selected, and checkAndOr runs every time.
    ''' </summary>
    Private Sub SaveRowValues(ByVal row As DataGridViewRow, ByRef fld As SEQUEL.TemplateWizard.view_field)
        If fld.Filter.Selected Then
            fld.Filter.AndOr = CStr(row.Cells("AndOr").Value)
            If fld.Filter.AndOr = "" Then fld.Filter.AndOr = "AND"
            fld.Filter.Condition = CStr(row.Cells("Condition").Value)
            fld.Filter.TestValue = CStr(row.Cells("TestValue").Value)

        End If
        checkAndOr()
    End Sub

    ''' <summary>
    ''' For a selected field, writes its filter into the row and saves it straight back, which turns
    ''' a blank connector into "AND" on the field. For an unselected field, the row is blanked but
    ''' the field keeps its values, so ticking again restores them.
    ''' </summary>
    Private Sub LoadRowValues(ByVal row As DataGridViewRow, ByRef fld As SEQUEL.TemplateWizard.view_field)


        If fld.Filter.Selected Then
            row.Cells("Selected").Value = True
            row.Cells("AndOr").Value = fld.Filter.AndOr
            row.Cells("Condition").Value = fld.Filter.Condition
            row.Cells("TestValue").Value = fld.Filter.TestValue
            SaveRowValues(row, fld)
        Else
            row.Cells("Selected").Value = False
            row.Cells("AndOr").Value = ""
            row.Cells("Condition").Value = ""
            row.Cells("TestValue").Value = ""

        End If
        checkAndOr()
    End Sub

    ''' <summary>
    ''' Rebuilds the AndOr choices on entry by scanning rows from the top. If the current row is
    ''' reached before any ticked row, it is the first condition and gets only "AND" (existing Where
    ''' clause) or blank. If an earlier ticked row is found first, it gets "AND" and "OR". For
    ''' example, if row 1 is ticked, entering row 3 offers both, while entering row 1 offers one.
    ''' </summary>
    Private Sub grdFilter_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFilter.CellEnter
        If Me.grdFilter.Columns(e.ColumnIndex).Name = "AndOr" Then
            Dim current As DataGridViewComboBoxCell = DirectCast(Me.grdFilter.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
            Dim v As DataGridViewCell
            Dim f As view_field
            current.Items.Clear()
            For i As Integer = 0 To grdFilter.Rows.Count - 1
                Dim row As DataGridViewRow = grdFilter.Rows(i)
                v = row.Cells("AndOr")
                f = baseViewFieldsList.Item(CInt(row.Tag))
                If i = e.RowIndex Then
                    If ExistingWhereClause Then
                        current.Items.Add("AND")
                    Else
                        current.Items.Add("")
                    End If
                    Return
                ElseIf row.Cells("Selected").Value = True Then
                    current.Items.Add("AND")
                    current.Items.Add("OR")
                    Return
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Puts the full field name into the tooltip of the Field column.
    ''' </summary>
    Private Sub grdFilter_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdFilter.CellFormatting
        If e.ColumnIndex = Me.grdFilter.Columns("Field").Index AndAlso e.Value IsNot Nothing Then
            Me.grdFilter.Rows(e.RowIndex). _
                Cells(e.ColumnIndex).ToolTipText = CStr(e.Value)
        End If
    End Sub

    ''' <summary>
    ''' checkAndOr writes cell values that raise this event again; its static flag stops that from
    ''' recursing.
    ''' </summary>
    Private Sub grdFilter_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFilter.CellValueChanged
        checkAndOr()
    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls, so each handler is removed before it is added to keep
    ''' one subscription per control.
    ''' </summary>
    Private Sub grdFilter_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdFilter.EditingControlShowing
        If TypeOf e.Control Is ComboBox Then
            Try
                Dim combo As ComboBox = CType(e.Control, ComboBox)
                If combo IsNot Nothing Then
                    RemoveHandler combo.SelectionChangeCommitted, AddressOf grdFilter_SelectionChangeCommitted
                    AddHandler combo.SelectionChangeCommitted, AddressOf grdFilter_SelectionChangeCommitted
                End If
            Catch ex As Exception

            End Try
        ElseIf TypeOf e.Control Is TextBox Then
            Try
                Dim txt As TextBox = CType(e.Control, TextBox)
                If txt IsNot Nothing Then
                    RemoveHandler txt.TextChanged, AddressOf grdFilter_TextChanged
                    AddHandler txt.TextChanged, AddressOf grdFilter_TextChanged
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Typing in an unticked row ticks it and fills the other cells from the field's stored filter.
    ''' The column being edited is skipped so the typed text is not overwritten. The row comes from
    ''' CurrentCell because the sender is the editing TextBox.
    ''' </summary>
    Private Sub grdFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim row As DataGridViewRow = Me.grdFilter.Rows(Me.grdFilter.CurrentCell.RowIndex)
            Dim vfld As view_field = baseViewFieldsList.Item(CInt(row.Tag))
            If row.Cells("Selected").Value = False Then
                Dim HdrText As String = Me.grdFilter.Columns(Me.grdFilter.CurrentCell.ColumnIndex).Name
                row.Cells("Selected").Value = True
                If HdrText <> "AndOr" Then row.Cells("AndOr").Value = vfld.Filter.AndOr
                If HdrText <> "Condition" Then row.Cells("Condition").Value = vfld.Filter.Condition
                If HdrText <> "TestValue" Then row.Cells("TestValue").Value = vfld.Filter.TestValue
                SaveRowValues(row, vfld)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Choosing from a combo in an unticked row ticks it in the same way as typing does.
    ''' </summary>
    Private Sub grdFilter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim row As DataGridViewRow = Me.grdFilter.Rows(Me.grdFilter.CurrentCell.RowIndex)
            Dim vfld As view_field = baseViewFieldsList.Item(CInt(row.Tag))
            Dim HdrText As String = Me.grdFilter.Columns(Me.grdFilter.CurrentCell.ColumnIndex).Name
            If row.Cells("Selected").Value = False Then
                row.Cells("selected").Value = True
                If HdrText <> "AndOr" Then row.Cells("AndOr").Value = vfld.Filter.AndOr
                If HdrText <> "Condition" Then row.Cells("Condition").Value = vfld.Filter.Condition
                If HdrText <> "TestValue" Then row.Cells("TestValue").Value = vfld.Filter.TestValue

            ElseIf HdrText = "Condition" AndAlso vfld.Filter.TestValue.Contains(vfld.Filter.TestValueDataType) Then
                Dim cmb As ComboBox = CType(sender, ComboBox)
                Select Case cmb.Text
                    Case "Between", "Not Between"
                        row.Cells("TestValue").Value = vfld.Filter.TestValueDataType & " AND " & vfld.Filter.TestValueDataType
                    Case "In", "Not In"
                        row.Cells("TestValue").Value = vfld.Filter.TestValueDataType & ", " & vfld.Filter.TestValueDataType
                    Case Else
                        row.Cells("TestValue").Value = vfld.Filter.TestValueDataType

                End Select
                vfld.Filter.Condition = cmb.Text

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The Static flag keeps its value across calls and blocks re-entry while this method's own
    ''' writes raise CellValueChanged.
    ''' </summary>
    Private Sub checkAndOr()
        Static dontUpdate As Boolean = False
        Dim firstSelected As Boolean = False
        If Not dontUpdate Then
            dontUpdate = True
            ' Walks rows in display order. The first ticked row gets "AND" or blank; later ticked
            ' rows with a blank connector take the field's stored AndOr, and unticked rows are
            ' left alone. Example with no existing Where clause: rows 0 and 2 ticked and row 2
            ' blank with a stored "OR" give row 0 blank and row 2 "OR".
            For i As Integer = 0 To grdFilter.Rows.Count - 1
                Try
                    Dim row As DataGridViewRow = grdFilter.Rows(i)
                    Dim cell As DataGridViewCell = row.Cells("AndOr")
                    Dim vfld As view_field = baseViewFieldsList.Item(CInt(row.Tag))
                    If row.Cells("Selected").Value = True Then
                        If Not firstSelected Then
                            If ExistingWhereClause Then
                                cell.Value = "AND"
                            Else
                                cell.Value = ""
                            End If

                            firstSelected = True
                        ElseIf cell.Value = "" Then
                            cell.Value = vfld.Filter.AndOr
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Each row's errors are caught inside the loop, so this reset is reached and later
            ' calls are not locked out.
            dontUpdate = False
        End If

    End Sub
End Class
End Namespace
