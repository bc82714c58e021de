''' <summary>
''' Wraps a view SEQUEL object and builds a dictionary of formatted columns keyed by column name.
''' Unlike the table wrapper, it loads nothing and sets no dimension flags; each column is wrapped
''' as-is, in the object's column order.
''' </summary>
Public Class FormattedView
    Implements IFormattedObject

    Private _columns As Dictionary(Of String, IFormattedColumn)
    Private _viewObject As Data.SEQUELobject

    Friend Sub New(ByVal setView As Data.SEQUELobject)
        validateNewParameters(setView)
        _viewObject = setView
        _columns = New Dictionary(Of String, IFormattedColumn)
        SetColumnFormats()
    End Sub

    ''' <summary>
    ''' Repeats the factory's type check, so a table or other object passed straight to this Friend
    ''' constructor is rejected too.
    ''' </summary>
    Private Sub validateNewParameters(ByVal setView As Data.SEQUELobject)
        If setView Is Nothing Then
            Throw New ArgumentNullException("View cannot be null.")
        End If

        If setView.ObjectType <> Data.SEQUELobject.ObjectTypeEnum.View Then
            Throw New ArgumentException("View must be a view.")
        End If
    End Sub

    ''' <summary>Gets the object to which the columns belong.</summary>
    Public ReadOnly Property SEQUELObject() As Data.SEQUELobject Implements IFormattedObject.SEQUELObject
        Get
            Return _viewObject
        End Get
    End Property

    Public ReadOnly Property Columns() As Dictionary(Of String, IFormattedColumn) Implements IFormattedObject.Columns
        Get
            Return _columns
        End Get
    End Property

    Private Sub SetColumnFormats()
        Dim sequelColumn As Data.SEQUELcolumn
        Dim formattedColumn As FormattedColumn

        For Each sequelColumn In _viewObject.SEQUELcolumns
            formattedColumn = New FormattedColumn(_viewObject, sequelColumn)
            ' Add throws ArgumentException on a duplicate ColumnName, stopping construction
            ' partway through.
            _columns.Add(sequelColumn.ColumnName, formattedColumn)
        Next
    End Sub

End Class
