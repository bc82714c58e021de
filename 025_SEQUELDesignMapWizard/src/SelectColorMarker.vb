' A wizard page that edits a list of marker color conditions in a grid and lets the user pick the
' field those conditions test. The grid is bound through a BindingSource to whatever list is
' assigned to ColorConditionList. Choosing a field stores its name and column, writes the name
' back through any data binding on ColorConditionField, and raises a change event. Grid edits
' write back and announce the list in the same way. Autocomplete lists for the value column can
' arrive on another thread and are applied only when they belong to the selected column.
Option Strict On
Option Explicit On


Imports System.Windows.Forms
Imports System.ComponentModel
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

Partial Public Class SelectColorMarker
    Implements IAutoCompleteFieldPage

    ''' <summary>
    ''' Captions come from resources, and the condition and marker color choice lists are filled
    ''' from the shared collections returned by GetObject.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ColorFieldLabel.Text = My.Resources.LabelField
        Me.ColorCondition.HeaderText = My.Resources.CaptionCondition
        Me.ColorValue.HeaderText = My.Resources.CaptionValue
        Me.Color.HeaderText = My.Resources.CaptionColor

        Me.ConditionListBindingSource.DataSource = ConditionCollection.GetObject
        Me.MarkerColorListBindingSource.DataSource = MarkerColorCollection.GetObject

    End Sub

    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return ColorField.AvailableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            ' Assigning the same list again does nothing. With a new list, the first field is
            ' selected if none is, which raises SelectedIndexChanged and so sets the condition
            ' field and column.
            If ColorField.AvailableFields IsNot value Then
                ColorField.AvailableFields = value
                If ColorField.SelectedIndex = -1 AndAlso ColorField.Items.Count > 0 Then
                    ColorField.SelectedIndex = 0
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property InitialControl() As Windows.Forms.Control
        Get
            Return ColorField
        End Get
    End Property

    Private _markerColorList As MarkerColorConditionCollection

    Public Property ColorConditionList() As MarkerColorConditionCollection
        Get
            Return _markerColorList
        End Get
        Set(ByVal value As MarkerColorConditionCollection)
            ' The grid is rebound only for a different list instance, so reassigning the current
            ' list leaves the binding untouched.
            If _markerColorList IsNot value Then
                _markerColorList = value
                SetupDataBinding()
            End If

        End Set
    End Property


    Private Sub SetupDataBinding()
        Me.MarkerColorConditionsBindingSource.DataSource = _markerColorList
    End Sub

    Private Sub MarkerColorConditionsBindingSource_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles MarkerColorConditionsBindingSource.AddingNew
        ' Rows added from the grid start as an Equality condition with the first marker color, so
        ' the color collection must hold at least one item.
        Dim aLimit As New MarkerColorCondition
        With aLimit
            .Condition = Condition.Equality
            .Color = MarkerColorCollection.GetObject.Item(0).Color
        End With

        e.NewObject = aLimit
    End Sub

    Public Event MarkerColorListChanged As EventHandler
    Protected Sub OnMarkerColorListChanged(ByVal e As EventArgs)
        ' The list is pushed back to the bound source before listeners are told, so handlers see
        ' the stored value; without a binding only the event is raised.
        If Me.DataBindings("ColorConditionList") IsNot Nothing Then
            Me.DataBindings("ColorConditionList").WriteValue()
        End If

        RaiseEvent MarkerColorListChanged(Me, e)
    End Sub

    ''' <summary>
    ''' This runs after every finished cell edit, even when the value did not change.
    ''' </summary>
    Private Sub ColorGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorGrid.CellEndEdit
        OnMarkerColorListChanged(e)
    End Sub

#Region " Color Field Property "
    Private _colorConditionField As String
    Public Property ColorConditionField As String
        Get
            Return _colorConditionField
        End Get
        Set(ByVal value As String)
            ' The setter raises no event itself. If SelectField changes the selection, the
            ' SelectedIndexChanged handler overwrites the backing field with the selected item's
            ' text and raises the event.
            If _colorConditionField <> value Then
                _colorConditionField = value
                ColorField.SelectField(value)
            End If
        End Set
    End Property

    Public Event ColorConditionFieldChanged As EventHandler

    Protected Sub OnColorFieldChanged(ByVal e As EventArgs)
        If Me.DataBindings("ColorConditionField") IsNot Nothing Then
            Me.DataBindings("ColorConditionField").WriteValue()
        End If

        RaiseEvent ColorConditionFieldChanged(Me, e)
    End Sub

    ''' <summary>
    ''' This handles SelectedIndexChanged. When nothing is selected, the previous name and column
    ''' are kept, but the change event is still raised.
    ''' </summary>
    Private Sub MarkerColorField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorField.SelectedIndexChanged
        If ColorField.SelectedItem IsNot Nothing Then
            _colorConditionField = ColorField.SelectedItem.ToString
            _conditionField = TryCast(ColorField.SelectedItem, ColumnWrapper).Column
        End If
        OnColorFieldChanged(e)

        ' The selector is disabled while nothing is selected and enabled otherwise.
        If ColorField.SelectedIndex = -1 Then
            ColorField.Enabled = False
        Else
            ColorField.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Binding errors are only logged, so editing carries on.
    ''' </summary>
    Private Sub MarkerColorConditionsBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles MarkerColorConditionsBindingSource.DataError
        Utility.DebugPrint("Marker Color Condition Data Error")
    End Sub

#End Region

#Region " Autocomplete "
    ''' <summary>
    ''' _listField is the column that _completeList was loaded for. Comparing it by reference with
    ''' _conditionField shows whether the cached suggestions match the selected field.
    ''' </summary>
    Dim _conditionField As SEQUELcolumn
    Dim _completeList As AutoCompleteStringCollection
    Dim _listField As SEQUELcolumn

    Public ReadOnly Property ConditionField() As SEQUELcolumn Implements IAutoCompleteFieldPage.ConditionField
        Get
            Return _conditionField
        End Get
    End Property

    Private Delegate Sub FireAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
    Public Sub AutoCompleteLoaded(ByVal sender As Object, ByVal e As AutoCompleteEventArgs) Implements IAutoCompleteFieldPage.AutoCompleteLoaded
        ' Text box properties must be set on the UI thread. Invoke moves the call there and blocks
        ' the loading thread until it finishes.
        If Me.InvokeRequired Then
            Me.Invoke(New FireAutoCompleteLoaded(AddressOf InnerAutoCompleteLoaded), New Object() {e})
        Else
            InnerAutoCompleteLoaded(e)
        End If
    End Sub
    Private Sub InnerAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
        ' A list for any other column is ignored, for example one that arrives after the user has
        ' switched to a different field.
        If e.Column Is _conditionField Then
            _completeList = e.Collection
            _listField = e.Column
            ' The last value editor shown gets the suggestions at once, without waiting for the
            ' next edit.
            If _currentTextBox IsNot Nothing Then
                SetAutoComplete(_currentTextBox)
            End If
        End If
    End Sub

    Private Sub SetAutoComplete(ByVal textBox As System.Windows.Forms.TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = Me._completeList
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With
    End Sub
    Private Shared Sub ClearAutoComplete(ByVal textBox As System.Windows.Forms.TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.None
        End With
    End Sub

    Dim _currentTextBox As TextBox
    Private Sub ColorGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles ColorGrid.EditingControlShowing
        ' Only the value column uses autocomplete. Editors shown for other columns leave
        ' _currentTextBox as it was.
        If Me.ColorGrid.CurrentCell.ColumnIndex = Me.ColorValue.Index Then

            Dim textBox As TextBox = TryCast(e.Control, TextBox)
            _currentTextBox = textBox

            ' The current list is applied only if it was loaded for the selected field. Until that
            ' field's list arrives, suggestions are turned off in the editor.
            If _currentTextBox IsNot Nothing Then
                If _listField Is _conditionField Then
                    SetAutoComplete(_currentTextBox)
                Else
                    ClearAutoComplete(_currentTextBox)
                End If
            End If
        End If
    End Sub

#End Region
End Class
