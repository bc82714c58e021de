' Wraps a column so list and combo controls show a readable name through ToString, while Column
' still gives access to the underlying column.
Imports SEQUEL.Data

Public Class ColumnWrapper

    Private _column As SEQUELcolumn

    Sub New(ByVal setColumn As SEQUELcolumn)
        MyBase.new()
        _column = setColumn
    End Sub


    Public Overrides Function ToString() As String
        Dim columnName As String
        ' The name shown prefers the alias, then the alternate name, then the plain column name;
        ' an empty alias with an alternate name set shows the alternate name.
        With _column
            If Not String.IsNullOrEmpty(.ColumnAlias) Then
                columnName = .ColumnAlias
            ElseIf Not String.IsNullOrEmpty(.ColumnAltName) Then
                columnName = .ColumnAltName
            Else
                columnName = .ColumnName
            End If
        End With
        Return columnName
    End Function

    Public Property Column() As SEQUELcolumn
        Get
            Return _column
        End Get
        Set(ByVal value As SEQUELcolumn)
            _column = value
        End Set
    End Property

End Class
