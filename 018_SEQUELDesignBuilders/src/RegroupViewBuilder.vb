Imports SEQUEL.iSeries
Imports SEQUEL.Common.Utilities

''' <summary>Builds a view according to the 'From View' rules.</summary>
Public Class RegroupViewBuilder : Implements IViewBuilder

#Region "Public Methods"

    ''' <summary>Builds the view from an existing SEQUEL view.</summary>
    ''' <param name="viewInfo">Complete view information for the view being built.</param>
    ''' <param name="query">Query information which gets filled in.</param>
    Public Sub BuildView(ByVal viewInfo As IViewInformation, ByVal query As IQueryInformation) Implements IViewBuilder.BuildView
        ' Select must run first. The order-by builder reads SelectClause to decide whether it
        ' needs to add a WDATA column.
        BuildViewSelect(viewInfo, query)
        BuildViewFrom(viewInfo, query)
        ' Order by runs before group by. Its filter reads queryInfo.GroupByClause as it stands
        ' at this point, so moving these calls changes which sort fields are kept.
        BuildViewOrderBy(viewInfo, query)
        BuildViewGroupBy(viewInfo, query)
        BuildViewHaving(viewInfo, query)
        ' Where runs after group by and having.
        BuildViewWhere(viewInfo, query)
        BuildViewJoin(viewInfo, query)
        ' Must run last because it reads every clause collected above. It throws if FromClause
        ' is empty.
        BuildViewQuery(viewInfo, query)

        ' Runs after BuildViewQuery, so QueryText is already set.
        Utility.DebugPrint(query.QueryText)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>Builds the select clause using a new select builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewSelect(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewSelectBuilder = GetSelectBuilder(viewInfo)

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the regroup select builder class.</summary>
    ''' <returns>Instance of the regroup select builder class.</returns>
    Private Shared Function GetSelectBuilder(ByVal viewInfo As IViewInformation) As IViewSelectBuilder
        ' Always returns a regroup select builder; viewInfo is not consulted.
        Return New RegroupSelectBuilder()
    End Function

    ''' <summary>Builds the from clause using a new from builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewFrom(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewFromBuilder = GetFromBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the regroup from builder class.</summary>
    ''' <returns>Instance of the regroup from builder class.</returns>
    Private Shared Function GetFromBuilder() As IViewFromBuilder
        ' Each builder is created fresh for each call. The builders keep the formatter they
        ' bind in Build, so no instance is reused across views.
        Return New RegroupViewFromBuilder
    End Function

    ''' <summary>Builds the join clause using a new join builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewJoin(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewJoinBuilder = GetJoinBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template join builder class.</summary>
    ''' <returns>A from template join builder.</returns>
    Private Shared Function GetJoinBuilder() As IViewJoinBuilder
        Return (New FromTemplateJoinBuilder())
    End Function

    ''' <summary>Builds the where clause using a new where builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewWhere(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewWhereBuilder = GetWhereBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template where builder class.</summary>
    ''' <returns>Instance of the from template where builder class.</returns>
    Private Shared Function GetWhereBuilder() As IViewWhereBuilder
        Return (New FromTemplateWhereBuilder())
    End Function

    ''' <summary>Builds the group by clause using a new group by builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewGroupBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewGroupByBuilder = GetGroupByBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template group by builder class.</summary>
    ''' <returns>Instance of the from template group by builder class.</returns>
    Private Shared Function GetGroupByBuilder() As IViewGroupByBuilder
        Return (New FromTemplateGroupByBuilder())
    End Function

    ''' <summary>Builds the having clause using a new having builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewHaving(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewHavingBuilder = GetHavingBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template having builder class.</summary>
    ''' <returns>Instance of the from template having builder class.</returns>
    Private Shared Function GetHavingBuilder() As IViewHavingBuilder
        Return (New FromTemplateHavingBuilder())
    End Function

    ''' <summary>Builds the order by clause using a new order by builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewOrderBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewOrderByBuilder = GetOrderByBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template order by builder class.</summary>
    ''' <returns>Instance of the from template order by builder class.</returns>
    Private Shared Function GetOrderByBuilder() As IViewOrderByBuilder
        Return (New FromTemplateOrderByBuilder())
    End Function

    ''' <summary>Builds the view query using a new query builder object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Private Shared Sub BuildViewQuery(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        Dim builder As IViewQueryBuilder = GetQueryBuilder()

        builder.Build(viewInfo, queryInfo)
    End Sub

    ''' <summary>Returns an instance of the from template query builder class.</summary>
    ''' <returns>Instance of the from template query builder class.</returns>
    Private Shared Function GetQueryBuilder() As IViewQueryBuilder
        Return (New QueryBuilder())
    End Function

#End Region

End Class
