' A wizard page control that lets the user choose a field and edit a grid of marker id conditions
' bound to a MarkerIdConditionCollection, with autocomplete suggestions in the grid's value
' column. Picking a field updates IdField and ConditionField, then pushes IdField through any data
' binding and raises IdFieldChanged; finishing a cell edit does the same for MarkerIdList.
' Autocomplete lists arrive through AutoCompleteLoaded, are moved onto the UI thread when needed,
' and are kept only when they belong to the current ConditionField. The value cell's editing
' textbox gets the kept list when it is shown, or later when a matching list arrives.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports SEQUEL.Data

Public Class SelectStandardId
    Implements IAutoCompleteFieldPage


#Region "Members"
    Private _markerIdList As MarkerIdConditionCollection
    Private _IdField As String
    ''' <summary>
    ''' Column behind the current selection; only autocomplete lists loaded for this exact column
    ''' object are accepted.
    ''' </summary>
    Private _conditionField As SEQUELcolumn
    ''' <summary>
    ''' Last accepted suggestion list, paired with _listField, the column it was loaded for, so a
    ''' later field change can tell the list is stale.
    ''' </summary>
    Private _completeList As AutoCompleteStringCollection
    Private _listField As SEQUELcolumn
    'Used to set the AutoComplete
    Private _currentTextBox As TextBox
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeMarkerId()
        InitializeDataBinding()
    End Sub

    'Binds the various objects to the related BindingSources
    Private Sub InitializeDataBinding()
        Me.IDListBindingSource.DataSource = IdCollection.GetObject()
        Me.MarkerIDConditionBindingSource.DataSource = ConditionCollection.GetObject()
    End Sub

    'Sets all of the labels to the "translated" words
    Private Sub InitializeMarkerId()
        MarkerIdFieldLabel.Text = My.Resources.LabelField
        MarkerIdCondition.HeaderText = My.Resources.CaptionCondition
        MarkerIdValue.HeaderText = My.Resources.CaptionValue
        MarkerIdId.HeaderText = My.Resources.CaptionMarkerID
    End Sub

#End Region

#Region "UI" 'User Interface
    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return MarkerIdField.AvailableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            ' Only a different collection object is assigned; when nothing is selected yet and
            ' fields exist, the first one is picked so the page starts with a field chosen.
            If (MarkerIdField.AvailableFields IsNot value) Then
                MarkerIdField.AvailableFields = value
                If (MarkerIdField.SelectedIndex = -1 AndAlso MarkerIdField.Items.Count > 0) Then
                    MarkerIdField.SelectedIndex = 0
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InitialControl() As System.Windows.Forms.Control
        Get
            Return MarkerIdField
        End Get
    End Property

    'Link with the Object part of the property.
    Public Property MarkerIdList() As MarkerIdConditionCollection
        Get
            Return _markerIdList
        End Get
        Set(ByVal value As MarkerIdConditionCollection)
            ' Reference check, so assigning the same collection again does not rebind the grid.
            If (_markerIDList IsNot value) Then
                _markerIDList = value

                SetupDataBinding()
            End If
        End Set
    End Property

    'Setups up the binding between the marker ids in sqlselectstatement object and the datagrid
    'on the UI.
    Private Sub SetupDataBinding()
        Me.MarkerIDConditionsBindingSource.DataSource = _markerIDList
    End Sub

    'Sets default stuff when we add a new row.

    Private Sub MarkerIDConditionsBindingSource_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles MarkerIDConditionsBindingSource.AddingNew
        ' Supplying e.NewObject makes the binding source add this preset row, an equality
        ' condition with Id "A", instead of building a default object.
        Dim newCondition As New MarkerIdCondition
        With newCondition
            .Condition = Condition.Equality
            .Id = "A"
        End With
        e.NewObject = newCondition
    End Sub

    'Called when the data within the control changes
    Public Event MarkerIdListChanged As EventHandler
    Protected Sub OnMarkerIdListChanged(ByVal e As EventArgs)
        ' WriteValue pushes the property into the bound source before the event fires, so handlers
        ' read the updated value; it is skipped when no binding exists for the property.
        If Me.DataBindings("MarkerIdList") IsNot Nothing Then
            Me.DataBindings("MarkerIdList").WriteValue()
        End If
        RaiseEvent MarkerIdListChanged(Me, e)
    End Sub

    Private Sub MarkerIDGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MarkerIDGrid.CellEndEdit
        OnMarkerIdListChanged(e)
    End Sub


#End Region

#Region "ColumnObjects"
    Public Property IdField() As String
        Get
            Return _IdField
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' neither stores the value nor reselects the field.
            If _IdField <> value Then
                _IdField = value
                MarkerIdField.SelectField(value)
            End If
        End Set
    End Property

    Public Event IdFieldChanged As EventHandler
    Protected Sub OnIdFieldChanged(ByVal e As EventArgs)
        If Me.DataBindings("IdField") IsNot Nothing Then
            Me.DataBindings("IdField").WriteValue()
        End If
        RaiseEvent IdFieldChanged(Me, e)
    End Sub

    Private Sub MarkerIDField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkerIdField.SelectedIndexChanged

        If (MarkerIdField.SelectedItem IsNot Nothing) Then
            _IdField = MarkerIdField.SelectedItem.ToString
            Dim wrapper As ColumnWrapper = TryCast(MarkerIdField.SelectedItem, ColumnWrapper)

            _conditionField = wrapper.Column
        End If

        ' Raised even when nothing is selected, in which case IdField and ConditionField keep
        ' their earlier values.
        OnIdFieldChanged(e)

        'field doesn't exist
        If (MarkerIdField.SelectedIndex = -1) Then
            MarkerIdField.Enabled = False
        Else
            MarkerIdField.Enabled = True
        End If
    End Sub

    Public ReadOnly Property ConditionField() As SEQUELcolumn Implements IAutoCompleteFieldPage.ConditionField
        Get
            Return _conditionField
        End Get
    End Property
#End Region

#Region "AutoComplete"
    Private Delegate Sub FireAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
    'Invokes the inner method if needed.
    Public Sub AutoCompleteLoaded(ByVal sender As Object, ByVal e As AutoCompleteEventArgs) Implements IAutoCompleteFieldPage.AutoCompleteLoaded

        ' Invoke runs the handler synchronously on the control's UI thread, since textbox
        ' autocomplete settings must be changed there.
        If Me.InvokeRequired Then
            Me.Invoke(New FireAutoCompleteLoaded(AddressOf InnerAutoCompleteLoaded), e)
        Else
            InnerAutoCompleteLoaded(e)
        End If
    End Sub

    'Checks to see if the event args argument really contains the correct information.
    'Sets the auto complete information.
    Private Sub InnerAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
        ' Reference comparison: a list loaded for a column the user has since moved away from is
        ' ignored.
        If (e.Column Is _conditionField) Then
            Me._completeList = e.Collection
            Me._listField = e.Column

            ' If a value editor was shown earlier, it receives the new list at once instead of
            ' waiting for the next edit.
            If (_currentTextBox IsNot Nothing) Then
                SetAutoComplete(_currentTextBox)
            End If

        End If
    End Sub

    Private Sub SetAutoComplete(ByVal textBox As TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = _completeList
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With
    End Sub
    Private Shared Sub ClearAutoComplete(ByVal textBox As TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.None
        End With
    End Sub
    ''' <summary>
    ''' DataGridView reuses its editing textbox, so each time it appears the autocomplete is set or
    ''' cleared explicitly.
    ''' </summary>
    Private Sub MarkerIDGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles MarkerIDGrid.EditingControlShowing
        'when the column being shown is the marker range value, set up the text boxes as needed
        'with the auto complete information
        If (MarkerIDGrid.CurrentCell.ColumnIndex = MarkerIdValue.Index) Then
            Dim textBox As TextBox = TryCast(e.Control, TextBox)
            Me._currentTextBox = textBox

            If (_currentTextBox IsNot Nothing) Then
                ' For example, if a list was loaded for column A and the user then picked column
                ' B, _listField is A, not B, so the suggestions are cleared rather than offering
                ' A's values.
                If (_listField Is _conditionField) Then
                    SetAutoComplete(_currentTextBox)
                Else
                    ClearAutoComplete(_currentTextBox)
                End If
            End If

        End If
    End Sub

#End Region

End Class
