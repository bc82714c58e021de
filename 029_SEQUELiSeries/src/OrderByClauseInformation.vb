' Holds one ORDER BY item: its text, plus a field name and a file name stored separately, all set
' and read without checks.
Option Explicit On
Option Strict On

Public Class OrderByClauseInformation
    Implements IOrderByClauseInformation
    Implements IExpressionClause

    Private _orderByText As String
    Private _fieldName As String
    Private _fileName As String

    ''' <summary>
    ''' One field serves both OrderByText and IExpressionClause.ExpressionText, so code handling
    ''' generic expression clauses reads and edits the same text.
    ''' </summary>
    Public Property OrderByText() As String Implements IOrderByClauseInformation.OrderByText, IExpressionClause.ExpressionText
        Get
            Return _orderByText
        End Get
        Set(ByVal Value As String)
            _orderByText = Value
        End Set
    End Property

    Public Property FieldName() As String Implements IOrderByClauseInformation.FieldName
        Get
            Return _fieldName
        End Get
        Set(ByVal value As String)
            _fieldName = value
        End Set
    End Property

    Public Property FileName() As String Implements IOrderByClauseInformation.FileName
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property
End Class
