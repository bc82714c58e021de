''' <summary>
''' Stores a sheet name plus a start and end column and row as five plain string properties, each
''' reading and writing its own private field. No validation, parsing or conversion happens here, so
''' the caller must supply well-formed values. Any property left unassigned stays Nothing, and
''' nothing checks that the start comes before the end.
''' </summary>
Public Class rangeSplit
    Private _sheet As String
    Private _fromCol As String
    Private _fromRow As String
    Private _toCol As String
    Private _toRow As String
    Public Property SheetName() As String
        Get
            Return _sheet
        End Get
        Set(ByVal value As String)
            _sheet = value
        End Set
    End Property
    Public Property FromColumn() As String
        Get
            Return _fromCol
        End Get
        Set(ByVal value As String)
            _fromCol = value
        End Set
    End Property
    Public Property FromRow() As String
        Get
            Return _fromRow
        End Get
        Set(ByVal value As String)
            _fromRow = value
        End Set
    End Property
    Public Property ToColumn() As String
        Get
            Return _toCol
        End Get
        Set(ByVal value As String)
            _toCol = value
        End Set
    End Property
    Public Property ToRow() As String
        Get
            Return _toRow
        End Get
        Set(ByVal value As String)
            _toRow = value
        End Set
    End Property
End Class
