' Lets the user pick the field that drives marker size and edit a grid of condition, value and
' size rows for it. Choosing a field in the combo stores its name and column, writes back any
' "SizeField" binding, raises SizeFieldChanged, and enables the grid only while a field is
' selected. Grid edits push through the "MarkerSizeList" binding and raise MarkerSizeListChanged.
' Autocomplete lists can arrive on another thread. They are marshalled to the UI thread and
' attached to the value cell's text box only when they belong to the selected column.
Imports SEQUEL.Common.Controls
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data

Public Class SelectStandardSize
    Implements IAutoCompleteFieldPage

    Public Event SizeFieldChanged As EventHandler
    Public Event MarkerSizeListChanged As EventHandler

    ''' <summary>
    ''' Column of the selected field. It is compared by reference with the column carried by
    ''' autocomplete events.
    ''' </summary>
    Private _conditionField As SEQUELcolumn

    ''' <summary>
    ''' Last autocomplete list accepted, together with the column it was built for.
    ''' </summary>
    Private _completeList As AutoCompleteStringCollection
    Private _listField As SEQUELcolumn

    ''' <summary>
    ''' Editing text box of the value column, kept so a list that arrives later can still be
    ''' attached to it.
    ''' </summary>
    Private _currentTextBox As TextBox

    Public Sub New()

        InitializeComponent()

        InitializeMarkerSize()

        InitializeDataBinding()
        ' Binds the grid to _markerSizeList, which stays Nothing until MarkerSizeList is assigned.
        SetupDataBinding()

    End Sub

    Private Sub InitializeDataBinding()

        SizeListBindingSource.DataSource = SizeCollection.GetObject()
        MarkerSizeConditionBindingSource.DataSource = ConditionCollection.GetObject
    End Sub

    Private Sub InitializeMarkerSize()

        MarkerSizeFieldLabel.Text = My.Resources.LabelField

        MarkerSizeCondition.HeaderText = My.Resources.CaptionCondition
        MarkerSizeCondition.ValueType = GetType(Condition)

        MarkerSizeValue.HeaderText = My.Resources.CaptionValue
        MarkerSizeSize.HeaderText = My.Resources.CaptionSize

    End Sub

    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return MarkerSizeField.AvailableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            ' Reference comparison, so assigning the same collection again skips reselection. If
            ' the stored field is not found and items exist, the first item is chosen. That fires
            ' SelectedIndexChanged, which overwrites _sizeField.
            If MarkerSizeField.AvailableFields IsNot value Then

                MarkerSizeField.AvailableFields = value
                MarkerSizeField.SelectField(_sizeField)

                If MarkerSizeField.SelectedIndex = -1 AndAlso MarkerSizeField.Items.Count > 0 Then
                    MarkerSizeField.SelectedIndex = 0
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InitialControl() As System.Windows.Forms.Control
        Get
            Return MarkerSizeField
        End Get
    End Property

    Private _markerSizeList As MarkerSizeConditionCollection

    Public Property MarkerSizeList() As MarkerSizeConditionCollection
        Get
            Return _markerSizeList
        End Get
        Set(ByVal value As MarkerSizeConditionCollection)
            _markerSizeList = value
            SetupDataBinding()
        End Set
    End Property

    Private Sub SetupDataBinding()
        MarkerSizeConditionsBindingSource.DataSource = _markerSizeList
    End Sub

    Protected Sub OnMarkerSizeListChanged(ByVal e As EventArgs)

        ' WriteValue pushes the property into the bound source before the event is raised, so
        ' listeners see the updated value.
        If DataBindings("MarkerSizeList") IsNot Nothing Then
            DataBindings("MarkerSizeList").WriteValue()
        End If

        RaiseEvent MarkerSizeListChanged(Me, e)
    End Sub

    Private Sub MarkerSizeGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MarkerSizeGrid.CellEndEdit
        OnMarkerSizeListChanged(e)
    End Sub

    Private _sizeField As String
    Public Property SizeField As String
        Get
            Return _sizeField
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them does
            ' nothing. Only the combo is updated here. Any change event comes from its
            ' SelectedIndexChanged handler.
            If _sizeField <> value Then
                _sizeField = value
                MarkerSizeField.SelectField(_sizeField)
            End If
        End Set
    End Property

    Protected Sub OnSizeFieldChanged(ByVal e As EventArgs)

        If DataBindings("SizeField") IsNot Nothing Then
            DataBindings("SizeField").WriteValue()
        End If

        RaiseEvent SizeFieldChanged(Me, e)

    End Sub

    ''' <summary>
    ''' Runs on SelectedIndexChanged. If the item is not a ColumnWrapper, _conditionField keeps its
    ''' previous column. If the selection is cleared, _sizeField keeps its old value, but the event
    ''' still fires and the grid is disabled.
    ''' </summary>
    Private Sub MarkerSizeField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerSizeField.SelectedIndexChanged
        If MarkerSizeField.SelectedItem IsNot Nothing Then
            _sizeField = MarkerSizeField.SelectedItem.ToString
            Dim w As ColumnWrapper = TryCast(MarkerSizeField.SelectedItem, ColumnWrapper)
            If w IsNot Nothing Then
                _conditionField = w.Column
            End If
        End If

        OnSizeFieldChanged(e)

        If MarkerSizeField.SelectedIndex = -1 Then
            MarkerSizeGrid.Enabled = False
        Else
            MarkerSizeGrid.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' New grid rows start as an equality condition with size "small".
    ''' </summary>
    Private Sub MarkerSizeConditionsBindingSource_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles MarkerSizeConditionsBindingSource.AddingNew

        Dim val As New MarkerSizeCondition

        With val
            .Condition = Condition.Equality
            .Size = "small"
        End With

        e.NewObject = val

    End Sub

    Public ReadOnly Property ConditionField As SEQUELcolumn Implements IAutoCompleteFieldPage.ConditionField
        Get
            Return _conditionField
        End Get
    End Property

    Public Sub AutoCompleteLoaded(ByVal sender As Object, ByVal e As AutoCompleteEventArgs) Implements IAutoCompleteFieldPage.AutoCompleteLoaded

        ' Invoke runs the handler synchronously on the UI thread, so control properties are only
        ' touched there.
        If Me.InvokeRequired Then
            Invoke(New FireAutoCompleteLoaded(AddressOf InnerAutoCompleteLoaded), e)
        Else
            InnerAutoCompleteLoaded(e)
        End If

    End Sub

    Private Sub InnerAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)

        ' Lists for any other column are ignored. If a value cell is being edited, the new list is
        ' applied to it at once.
        If e.Column Is _conditionField Then

            _completeList = e.Collection
            _listField = e.Column

            If _currentTextBox IsNot Nothing Then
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

    Private Sub MarkerIDGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles MarkerSizeGrid.EditingControlShowing

        ' Only the value column gets autocomplete. A cached list is applied only if it was built
        ' for the current column; otherwise autocomplete is switched off, so values from a
        ' previously chosen field are not suggested.
        If MarkerSizeGrid.CurrentCell.ColumnIndex = MarkerSizeValue.Index Then

            Dim tb As TextBox = TryCast(e.Control, TextBox)

            _currentTextBox = tb

            If _currentTextBox IsNot Nothing Then

                If _listField Is _conditionField Then
                    SetAutoComplete(_currentTextBox)
                Else
                    ClearAutoComplete(_currentTextBox)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Signature matches InnerAutoCompleteLoaded so it can be passed to Invoke.
    ''' </summary>
    Private Delegate Sub FireAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)


End Class
