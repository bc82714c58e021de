' Lets the user point to a location of custom marker images, loads them, and then maps values of a
' chosen field to those images in a grid of conditions. A two-state switch shows either the URL
' panel or the conditions panel, and each change raises StateChanged. The URL, the condition list
' and the field name are exposed as bindable properties; each change is written back through the
' control's DataBindings before its event is raised. Auto-complete lists arrive through
' IAutoCompleteFieldPage, possibly on another thread, and are applied to the grid's value editor
' only when they belong to the selected field.
Imports SEQUEL.Data
Imports SEQUEL.Common
Imports System.Windows.Forms
Imports SEQUEL.Common.Utilities
Imports System.Net

Friend Class SelectCustomMarker
    Inherits UserControl
    Implements IAutoCompleteFieldPage

#Region " State Machine"
    ''' <summary>
    ''' None is the value _state starts with, so the first SetState call always differs from it and
    ''' applies its panel layout.
    ''' </summary>
    Friend Enum SelectCustomMarkerStates
        None = 0
        GetURL
        SetConditions
    End Enum
#Region " StateChanged"
    Friend Class StateChangedEventArgs
        Inherits EventArgs
        Private _newState As SelectCustomMarkerStates
        Public Sub New(ByVal setState As SelectCustomMarkerStates)
            _newState = setState
        End Sub
        Public Property NewState() As SelectCustomMarkerStates
            Get
                Return _newState
            End Get
            Set(ByVal value As SelectCustomMarkerStates)
                _newState = value
            End Set
        End Property
    End Class
#End Region
    Private _state As SelectCustomMarkerStates
    Public Event StateChanged As EventHandler(Of StateChangedEventArgs)
#End Region
    Private _customImageURL As String
    Private _customImages As New CustomMarkerCollection
    Public Event CustomImageURLChanged As EventHandler
    Private _markerCustomList As MarkerCustomConditionCollection
    Private _customConditionField As String
    Public Event CustomConditionFieldChanged As EventHandler
    Public Event MarkerCustomListChanged As EventHandler

    ''' <summary>
    ''' Chooses the starting panel: with no URL yet the user must enter one first; otherwise images
    ''' are loaded at once, and a WebException sends the page back to URL entry.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        FieldLabel.Text = My.Resources.LabelField
        MarkerCustomCondition.HeaderText = My.Resources.CaptionCondition
        MarkerCustomCustom.HeaderText = My.Resources.CaptionCustom
        MarkerCustomValue.HeaderText = My.Resources.CaptionValue
        ' Supplies the choices for the condition column of the grid.
        ConditionListBindingSource.DataSource = ConditionCollection.GetObject()
        If String.IsNullOrEmpty(_customImageURL) Then
            'We need to set the URL first
            SetState(SelectCustomMarkerStates.GetURL)
        Else
            Try
                LoadCustomImages()
            Catch ex As WebException
                SetState(SelectCustomMarkerStates.GetURL)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Right-aligns the URL label against ChangeButton, then puts its caption to the left of it,
    ''' with Padding.Left as the gap. Example: ChangeButton.Left 400, padding 3 and a value width of
    ''' 150 give a value Left of 247; a caption width of 80 then gives a caption Left of 164.
    ''' </summary>
    Private Sub ResizeCustomLabel()
        CustomMarkerFileValue.Left = ChangeButton.Left - Me.Padding.Left - CustomMarkerFileValue.Width
        CustomMarkerFileLabel.Left = CustomMarkerFileValue.Left - Me.Padding.Left - CustomMarkerFileLabel.Width
    End Sub

#Region " AvailableFields "
    ''' <summary>
    ''' Only a different collection reference is applied. The selection is restored by the stored
    ''' field name if one is set, else falls back to the first item, so CustomConditionField should
    ''' be assigned before this property for the earlier choice to reappear.
    ''' </summary>
    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return Field.AvailableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            If (Not Field.AvailableFields Is value) Then
                Field.AvailableFields = value

                If Field.SelectedIndex = -1 AndAlso Not String.IsNullOrEmpty(_customConditionField) Then
                    Field.SelectField(_customConditionField)
                End If
                If Field.SelectedIndex = -1 AndAlso Field.Items.Count > 0 Then
                    Field.SelectedIndex = 0
                End If
            End If
        End Set
    End Property
#End Region

#Region " InitialControl "
    Public ReadOnly Property InitialControl() As System.Windows.Forms.Control
        Get
            Return Field
        End Get
    End Property
#End Region

#Region " CustomImageURL"
    ''' <summary>
    ''' Updating the text box raises its TextChanged handler, which writes the binding and raises
    ''' CustomImageURLChanged; the images are then reloaded, and a WebException falls back to URL
    ''' entry.
    ''' </summary>
    Public Property CustomImageURL() As String
        Get
            Return _customImageURL
        End Get
        Set(ByVal value As String)
            If _customImageURL <> value Then
                _customImageURL = value
                MarkerURLTextBox.Text = value
                Try
                    LoadCustomImages()
                Catch ex As WebException
                    SetState(SelectCustomMarkerStates.GetURL)
                End Try
            End If
        End Set
    End Property
    ''' <summary>
    ''' WriteValue pushes the new value to the bound source before listeners are told, so handlers
    ''' read the updated source.
    ''' </summary>
    Protected Sub OnCustomImageURLChanged(ByVal e As EventArgs)
        If Me.DataBindings("CustomImageURL") IsNot Nothing Then
            Me.DataBindings("CustomImageURL").WriteValue()
        End If
        RaiseEvent CustomImageURLChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Typing only records the URL and notifies binding; images are not loaded until SetURLButton
    ''' is clicked or the property is set.
    ''' </summary>
    Private Sub MarkerURLTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkerURLTextBox.TextChanged
        _customImageURL = MarkerURLTextBox.Text
        OnCustomImageURLChanged(EventArgs.Empty)
    End Sub
#End Region

#Region " LoadCustomImages"
    ''' <summary>
    ''' A WebException from Load is not caught here; each caller handles it. The conditions panel is
    ''' shown only after a load that found at least one image, and an empty result returns to URL
    ''' entry with a message.
    ''' </summary>
    Private Sub LoadCustomImages()
        _customImages.Load(_customImageURL)
        If _customImages.Count > 0 Then
            ' Existing grid rows are cleared before the image list is rebound.
            MarkerGrid.Rows.Clear()
            CustomMarkerListBindingSource.DataSource = _customImages
            CustomMarkerFileValue.Text = _customImageURL
            ResizeCustomLabel()
            SetState(SelectCustomMarkerStates.SetConditions)
        Else
            MsgBox("No Custom Images were found.", MsgBoxStyle.OkOnly, "Custom Images")
            SetState(SelectCustomMarkerStates.GetURL)
        End If
    End Sub

    ''' <summary>
    ''' On failure the user is told and the state stays as it was.
    ''' </summary>
    Private Sub SetURLButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetURLButton.Click
        Try
            LoadCustomImages()
        Catch ex As WebException
            MsgBox("Custom Images could not be loaded from the given location.", MsgBoxStyle.OkOnly, "Custom Images")
        End Try
    End Sub
#End Region

    Protected Sub OnStateChanged(ByVal e As StateChangedEventArgs)
        RaiseEvent StateChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Repeating the current state does nothing, so StateChanged fires only on a real change, after
    ''' the panels have been switched.
    ''' </summary>
    Private Sub SetState(ByVal state As SelectCustomMarkerStates)
        If _state <> state Then
            _state = state
            Select Case _state
                Case SelectCustomMarkerStates.GetURL
                    SetStateGetURL()
                Case SelectCustomMarkerStates.SetConditions
                    SetStateSetConditions()
            End Select
            OnStateChanged(New StateChangedEventArgs(_state))
        End If
    End Sub

    Private Sub SetStateGetURL()
        GetConditionsPanel.Hide()
        SetMarkerURLPanel.Show()
    End Sub

    Private Sub SetStateSetConditions()
        GetConditionsPanel.Show()
        SetMarkerURLPanel.Hide()
    End Sub
#Region " CustomConditionList "
    ''' <summary>
    ''' Assigning a different list rebinds the grid; assigning the same reference again leaves the
    ''' binding untouched.
    ''' </summary>
    Public Property CustomConditionList() As MarkerCustomConditionCollection
        Get
            Return _markerCustomList
        End Get
        Set(ByVal value As MarkerCustomConditionCollection)
            If Not _markerCustomList Is value Then
                _markerCustomList = value
                SetupDataBinding()
            End If
        End Set
    End Property
#End Region


    Private Sub SetupDataBinding()
        MarkerCustomConditionsBindingSource.DataSource = _markerCustomList
    End Sub

    ''' <summary>
    ''' New grid rows start with an equality condition and the first loaded image. The grid is on
    ''' the conditions panel, which only appears after a load returned at least one image.
    ''' </summary>
    Private Sub MarkerCustomConditionsBindingSource_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles MarkerCustomConditionsBindingSource.AddingNew
        Dim newList As New MarkerCustomCondition
        With newList
            .Condition = Condition.Equality
            .CustomImage = _customImages(0)
        End With
        e.NewObject = newList
    End Sub

    Protected Sub OnMarkerCustomListChanged(ByVal e As EventArgs)
        If Me.DataBindings("CustomConditionList") IsNot Nothing Then
            Me.DataBindings("CustomConditionList").WriteValue()
        End If
        RaiseEvent MarkerCustomListChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Every finished cell edit writes the list back through binding and raises
    ''' MarkerCustomListChanged.
    ''' </summary>
    Private Sub MarkerGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MarkerGrid.CellEndEdit
        OnMarkerCustomListChanged(e)
    End Sub

#Region " CustomConditionField "
    ''' <summary>
    ''' The setter only stores the name; it neither changes the selection nor raises an event.
    ''' AvailableFields uses it to restore the selection.
    ''' </summary>
    Public Property CustomConditionField() As String
        Get
            Return _customConditionField
        End Get
        Set(ByVal value As String)
            If _customConditionField <> value Then
                _customConditionField = value
            End If
        End Set
    End Property
    Protected Sub OnCustomFieldChanged(ByVal e As EventArgs)
        If Me.DataBindings("CustomConditionField") IsNot Nothing Then
            Me.DataBindings("CustomConditionField").WriteValue()
        End If
        RaiseEvent CustomConditionFieldChanged(Me, e)
    End Sub
#End Region

    ''' <summary>
    ''' Runs on selection changes. With nothing selected the combo box is disabled and nothing is
    ''' recorded. Otherwise the name comes from the item's text and the column from its
    ''' ColumnWrapper; the column is what auto-complete lists are matched against.
    ''' </summary>
    Private Sub Field_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Field.SelectedIndexChanged
        If Field.SelectedItem Is Nothing Then
            Field.Enabled = False
            Exit Sub
        End If
        _customConditionField = Field.SelectedItem.ToString()
        Dim wrapper As ColumnWrapper = TryCast(Field.SelectedItem, ColumnWrapper)
        _conditionField = wrapper.Column
        OnCustomFieldChanged(e)
        If Field.SelectedIndex = -1 Then
            Field.Enabled = False
        Else
            Field.Enabled = True
        End If
    End Sub
#Region " ConditionField "
    ''' <summary>
    ''' Compared by reference against the column of each incoming auto-complete list.
    ''' </summary>
    Private _conditionField As SEQUELcolumn
    Public ReadOnly Property ConditionField() As SEQUELcolumn Implements IAutoCompleteFieldPage.ConditionField
        Get
            Return _conditionField
        End Get
    End Property
#End Region

#Region " IAutoCompleteFieldPage "
    Private _completeList As AutoCompleteStringCollection
    Private _listField As SEQUELcolumn
    Private _currentTextBox As TextBox
    Private Delegate Sub FireAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
    ''' <summary>
    ''' Controls must be touched on their own thread, so a call from another thread is marshalled
    ''' with Invoke, which waits until the UI thread has handled it.
    ''' </summary>
    Public Sub AutoCompleteLoaded(ByVal sender As Object, ByVal e As AutoCompleteEventArgs) Implements IAutoCompleteFieldPage.AutoCompleteLoaded
        If Me.InvokeRequired Then
            Invoke(New FireAutoCompleteLoaded(AddressOf InnerAutoCompleteLoaded), New Object() {e})
        Else
            Me.InnerAutoCompleteLoaded(e)
        End If

    End Sub

    ''' <summary>
    ''' Lists for any column other than the selected field are ignored. If a value cell is being
    ''' edited, the new list is applied to its editor at once.
    ''' </summary>
    Private Sub InnerAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
        If e.Column Is _conditionField Then
            _completeList = e.Collection
            _listField = e.Column
            If _currentTextBox IsNot Nothing Then
                SetAutoComplete(_currentTextBox)
            End If
        End If

    End Sub
    ''' <summary>
    ''' SuggestAppend both shows the drop-down and completes the typed text inline from the cached
    ''' list.
    ''' </summary>
    Private Sub SetAutoComplete(ByVal textBox As TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = _completeList
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With
    End Sub
    ''' <summary>
    ''' Shared because it touches only the given text box.
    ''' </summary>
    Private Shared Sub ClearAutoComplete(ByVal textBox As TextBox)
        With textBox
            .AutoCompleteSource = AutoCompleteSource.None
        End With
    End Sub
#End Region

    ''' <summary>
    ''' When a custom-image cell holds a value that is not among the loaded images (IndexOf returns
    ''' -1), it is replaced with the first image so the grid can display the row.
    ''' </summary>
    Private Sub MarkerGrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles MarkerGrid.DataError
        If e.ColumnIndex = Me.MarkerCustomCustom.Index AndAlso _
            _customImages.IndexOf(MarkerGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString()) <= -1 Then
            MarkerGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _customImages(0)
        End If
    End Sub

    ''' <summary>
    ''' Only the value column gets suggestions; its editing TextBox is remembered so a list that
    ''' arrives later can still be applied to it.
    ''' </summary>
    Private Sub MarkerGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles MarkerGrid.EditingControlShowing
        If MarkerGrid.CurrentCell.ColumnIndex = Me.MarkerCustomValue.Index Then
            Dim control As TextBox = TryCast(e.Control, TextBox)
            _currentTextBox = control
            ' Suggestions are applied only when the cached list belongs to the current field.
            ' Otherwise they are turned off in the grid's editing TextBox.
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
    ''' With no conditions the page returns to URL entry straight away; otherwise the user must
    ''' answer Yes first. Switching state does not itself empty the list.
    ''' </summary>
    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        If _markerCustomList.Count = 0 OrElse ChangeButton_ClickCheck() = Windows.Forms.DialogResult.Yes Then
            SetState(SelectCustomMarkerStates.GetURL)
        End If
    End Sub

    ''' <summary>
    ''' Asks with Yes and No buttons, and Yes is the default button.
    ''' </summary>
    Private Function ChangeButton_ClickCheck() As DialogResult
        Return RtlAwareMessageBox.Show(Me, _
            My.Resources.MessageClearConditions, _
            My.Resources.TitleWizardMessage, _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1)
    End Function
End Class
