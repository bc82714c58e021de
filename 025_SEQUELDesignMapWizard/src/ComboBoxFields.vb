' Fills itself with ColumnWrapper items each time AvailableFields is assigned, so every entry
' shows a column's display name, and SelectField picks an entry by that same displayed text.
Imports SEQUEL.Data

Public Class ComboBoxFields
    Inherits System.Windows.Forms.ComboBox

    Private _availableFields As SEQUELcolumns

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property AvailableFields() As SEQUELcolumns
        Get
            Return _availableFields
        End Get
        Set(ByVal value As SEQUELcolumns)
            _availableFields = value
            ' Each assignment rebuilds the items, so any earlier selection is lost with the old
            ' items.
            loadFields()
        End Set
    End Property

    Private Sub loadFields()
        Items.Clear()
        Dim column As SEQUELcolumn
        ' Assigning Nothing leaves the box empty.
        If _availableFields IsNot Nothing Then
            For Each column In _availableFields
                Items.Add(New ColumnWrapper(column))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects the item whose text is fieldName. With no such item the selection is kept.
    ''' </summary>
    Public Sub SelectField(ByVal fieldName As String)
        For i As Integer = 0 To Items.Count - 1
            ' The comparison uses the wrapper's display text, so a column with an alias only
            ' matches its alias; the first match wins.
            If Items(i).ToString = fieldName Then
                SelectedIndex = i
                Return
            End If
        Next
    End Sub

End Class
