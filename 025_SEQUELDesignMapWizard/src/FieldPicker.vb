' Turns clicks on its buttons and double-clicks on its list into events for a host. AddFields
' carries either the selected columns or all available columns, taken from the inner list view,
' and RemoveAllFields carries no data. The control keeps no list of added fields itself, and
' AvailableFields is passed straight through to the list view.
Imports SEQUEL.Data

Public Class FieldPicker
    Public Event AddFields As EventHandler(Of AddFieldsEventArgs)
    Public Event RemoveAllFields As EventHandler
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        FieldsLabel.Text = My.Resources.LabelFields
        RemoveButton.Text = My.Resources.ButtonRemoveAll
    End Sub

    Public ReadOnly Property InitialControl() As Control
        Get
            Return AvailableFieldsListView
        End Get
    End Property

    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return AvailableFieldsListView.AvailableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            AvailableFieldsListView.AvailableFields = value
        End Set
    End Property

    Private Sub AddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddField.Click
        FireAddSelectedFields()
    End Sub
    Private Sub FireAddSelectedFields()
        ' GetSelectedFields and GetAllFields on the list view supply the columns; both paths raise
        ' the same AddFields event, so a handler cannot tell add-all from add-selected.
        OnAddSelectedFields(New AddFieldsEventArgs(AvailableFieldsListView.GetSelectedFields))
    End Sub
    Private Sub OnAddSelectedFields(ByVal e As AddFieldsEventArgs)
        RaiseEvent AddFields(Me, e)
    End Sub
    Private Sub AddAllFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAllFields.Click
        FireAddAllFields()
    End Sub
    Private Sub FireAddAllFields()
        OnAddSelectedFields(New AddFieldsEventArgs(AvailableFieldsListView.GetAllFields))
    End Sub
    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        OnRemoveAllFields(EventArgs.Empty)
    End Sub

    Private Sub OnRemoveAllFields(ByVal e As EventArgs)
        RaiseEvent RemoveAllFields(Me, e)
    End Sub

    ''' <summary>
    ''' Double-clicking the list behaves exactly like the add button.
    ''' </summary>
    Private Sub AvailableFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvailableFieldsListView.DoubleClick
        FireAddSelectedFields()
    End Sub

End Class
