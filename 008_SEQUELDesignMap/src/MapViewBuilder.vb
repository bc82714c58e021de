Imports SEQUEL.Design.Builders
Imports SEQUEL.iSeries
Imports SEQUEL.Common.Utilities

''' <summary>
''' Builds the SQL of a map view: the map columns taken from the template view, the template's
''' files, joins, conditions, grouping and order
''' </summary>
Public Class MapViewBuilder
    Implements IViewBuilder

#Region "Public Methods"

    ''' <summary>
    ''' Builds the query of the map view
    ''' </summary>
    ''' <param name="viewInfo">The design of the map view</param>
    ''' <param name="query">The query that receives the clauses and the SQL text</param>
    Public Sub BuildView(ByVal viewInfo As IViewInformation, ByVal query As IQueryInformation) Implements IViewBuilder.BuildView
        If viewInfo Is Nothing Then
            Throw New ArgumentNullException("viewInfo", My.Resources.ExceptionViewInformationNull)
        End If

        If viewInfo.TemplateView Is Nothing Then
            Throw New ArgumentException(My.Resources.ExceptionViewRequired, "viewInfo")
        End If

        ' Same order as the regroup builder: the select list first, as the from and order by
        ' builders read it, and the query text last.
        BuildViewSelect(viewInfo, query)
        BuildViewFrom(viewInfo, query)
        BuildViewOrderBy(viewInfo, query)
        ' The map keeps the template's rows: only a grouping template makes the map view grouped
        ' (the group by builder groups every column that is not aggregated).
        If viewInfo.TemplateView.isGrouping() Then
            BuildViewGroupBy(viewInfo, query)
            BuildViewHaving(viewInfo, query)
        End If
        BuildViewWhere(viewInfo, query)
        BuildViewJoin(viewInfo, query)
        BuildViewQuery(viewInfo, query)

        Utility.DebugPrint(query.QueryText)
    End Sub

#End Region

#Region "Private Methods"

    Private Shared Sub BuildViewSelect(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewSelectBuilder = New MapViewSelectBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewFrom(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewFromBuilder = New MapViewFromBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewJoin(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewJoinBuilder = New FromTemplateJoinBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewWhere(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewWhereBuilder = New FromTemplateWhereBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewGroupBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewGroupByBuilder = New FromTemplateGroupByBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewHaving(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewHavingBuilder = New FromTemplateHavingBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewOrderBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewOrderByBuilder = New FromTemplateOrderByBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    Private Shared Sub BuildViewQuery(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewQueryBuilder = New QueryBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

#End Region

End Class
