''' <summary>
''' Stores one HAVING text; one field backs both HavingText and IExpressionClause.ExpressionText, so
''' setting either changes what the other returns.
''' </summary>
Public Class HavingClauseInformation
    Implements IHavingClauseInformation
    Implements IExpressionClause

    Private _havingText As String

    Public Property HavingText() As String Implements IHavingClauseInformation.HavingText, IExpressionClause.ExpressionText
        Get
            Return _havingText
        End Get
        Set(ByVal Value As String)
            _havingText = Value
        End Set
    End Property

End Class
