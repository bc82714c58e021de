' Copies each having condition from the template view into the query's having clause. Before
' adding a condition, it checks that condition's references through an expression helper, passing
' the query and the view formatter. Build sets the formatter's view first, since GetHavingClause
' reads from it.
Imports SEQUEL.iSeries

''' <summary>
''' Builds Query Information Having Clause from View
''' </summary>
Public Class FromTemplateHavingBuilder
    Implements IViewHavingBuilder

    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor
    Private _expressionHelper As IExpressionHelper = New ExpressionHelper

    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) _
        Implements IViewHavingBuilder.Build
        If viewInfo Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewInformationNull)
        End If
        _viewFormatter.FormatObject = viewInfo.TemplateView
        AddHavingConditions(queryInfo)

    End Sub

    Private Sub AddHavingConditions(ByVal queryInfo As IQueryInformation)

        Dim havingConditions As IList(Of IHavingClauseInformation) = _viewFormatter.GetHavingClause
        For Each havingCondition As IHavingClauseInformation In havingConditions
            AddHavingCondition(havingCondition, queryInfo)
        Next
    End Sub

    Private Sub AddHavingCondition(ByVal havingCondition As IHavingClauseInformation, ByVal queryInfo As IQueryInformation)
        ' Each condition must also be an expression clause; otherwise the ArgumentException stops
        ' the build, with earlier conditions already added to the query.
        Dim havingExpression As IExpressionClause = TryCast(havingCondition, IExpressionClause)
        If havingExpression Is Nothing Then
            Throw New ArgumentException("Cannot cast having condition to expression clause.")
        End If
        ' References are checked before the add, so a failing check leaves this condition out of
        ' the having clause.
        _expressionHelper.CheckReferences(havingExpression, queryInfo, _viewFormatter)

        queryInfo.HavingClause.Add(havingCondition)
    End Sub
End Class
