Imports SEQUEL.iSeries
Imports SEQUEL.Data.Extensions

''' <summary>Where builder for the "From Template" builder.</summary>
Public Class FromTemplateWhereBuilder : Implements IViewWhereBuilder

#Region "Declarations"

    ''' <summary>Instance of the ViewFormatAdaptor interface.</summary>
    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor()

    ''' <summary>
    ''' Checks each condition's field references against the query and the bound template
    ''' formatter.
    ''' </summary>
    Private _expressionHelper As IExpressionHelper = (New ExpressionHelper())

#End Region

#Region "Constructor"
#End Region

#Region "Public Methods"

    ''' <summary>Build the where section of the View.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) Implements IViewWhereBuilder.Build
        If viewInfo Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewInformationNull)
        End If

        ' Must be bound before GetWhereClause and CheckReferences read from it.
        _viewFormatter.FormatObject = viewInfo.TemplateView

        ' Template conditions come first and the view's added conditions follow, so WHERE
        ' lists them in that order.
        AddExistingWhereConditions(queryInfo)
        AddNewWhereConditions(viewInfo, queryInfo)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>Adds all where clauses from the template view.</summary>
    ''' <param name="queryInfo">Query information object to add to.</param>
    Private Sub AddExistingWhereConditions(ByVal queryInfo As IQueryInformation)
        Dim viewWhereInformation As IList(Of IWhereClauseInformation) = _viewFormatter.GetWhereClause()

        For Each whereClause As IWhereClauseInformation In viewWhereInformation
            AddWhereCondition(whereClause, queryInfo)
        Next
    End Sub

    ''' <summary>Adds a where condition to the query object.</summary>
    ''' <param name="whereCondition">Where condition to add.</param>
    ''' <param name="queryInfo">Query to add it to.</param>
    Private Sub AddWhereCondition(ByVal whereCondition As IWhereClauseInformation, ByVal queryInfo As IQueryInformation)
        Dim exp As IExpressionClause = TryCast(whereCondition, IExpressionClause)

        ' Every where condition must also be an IExpressionClause. The first one that is not
        ' stops the build, and conditions added before it stay in the query.
        If exp Is Nothing Then
            Throw New InvalidCastException("Unable to cast where clause to expression clause.")
        End If

        ' References are checked before the condition is stored.
        _expressionHelper.CheckReferences(exp, queryInfo, _viewFormatter)

        queryInfo.WhereClause.Add(whereCondition)
    End Sub

    ''' <summary>Add the where clauses defined in the view information.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Sub AddNewWhereConditions(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        For Each whereClause As IWhereClauseInformation In viewInfo.AddWhereClauses
            AddWhereCondition(whereClause, queryInfo)
        Next
    End Sub

#End Region

End Class
