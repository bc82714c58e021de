' Carries a list of columns from the field picker's add events to whoever handles them; the
' property can also replace that list later.
Imports SEQUEL.Data

Public Class AddFieldsEventArgs
    Inherits EventArgs

    Private _selectedFields As IList(Of SEQUELcolumn)

    Public Sub New(ByVal setFields As IList(Of SEQUELcolumn))
        MyBase.New()
        _selectedFields = setFields
    End Sub

    Public Property SelectedFields() As IList(Of SEQUELcolumn)
        Get
            Return _selectedFields
        End Get
        Set(ByVal value As IList(Of SEQUELcolumn))
            _selectedFields = value
        End Set
    End Property

End Class
