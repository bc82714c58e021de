' Builds a query from view information by running a fixed sequence of builders over the same query
' object: select, from, order by, group by, having, where, join, then a final query step. After
' that, the query text is written through Utility.DebugPrint. Each step creates a new builder per
' call, so no builder state carries between BuildView calls. The steps share only viewInfo and the
' query, and later steps see whatever earlier ones added to the query.
Option Strict On
Option Explicit On

Imports SEQUEL.Common.Utilities

Public Class ShowDetailsViewBuilder
    Implements IViewBuilder

    Public Sub BuildView(ByVal viewInfo As IViewInformation, ByVal query As iSeries.IQueryInformation) Implements IViewBuilder.BuildView

        ' Order matters: RegroupViewFromBuilder skips files already in query.FromClause, so FROM
        ' entries placed by the select step are kept and not added twice.
        BuildViewSelect(viewInfo, query)
        BuildViewFrom(viewInfo, query)
        BuildViewOrderBy(viewInfo, query)
        BuildViewGroupBy(viewInfo, query)
        BuildViewHaving(viewInfo, query)
        BuildViewWhere(viewInfo, query)
        BuildViewJoin(viewInfo, query)
        ' Runs after every clause step, so the printed QueryText follows all parts they placed in
        ' query.
        BuildViewQuery(viewInfo, query)

        Utility.DebugPrint(query.QueryText)

    End Sub

    Private Shared Sub BuildViewSelect(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim selectBuilder As IViewSelectBuilder = GetSelectBuilder(viewInfo)
        selectBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetSelectBuilder(ByVal viewInfo As IViewInformation) As IViewSelectBuilder
        ' Each call returns a new RegroupSelectBuilder.
        Return New RegroupSelectBuilder
    End Function

    Private Shared Sub BuildViewFrom(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim fromBuilder As IViewFromBuilder = GetFromBuilder()
        fromBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetFromBuilder() As IViewFromBuilder
        ' A new RegroupViewFromBuilder, and with it a new view format adaptor from its
        ' constructor, is made per build.
        Return New RegroupViewFromBuilder
    End Function

    Private Shared Sub BuildViewJoin(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim joinBuilder As IViewJoinBuilder = GetJoinBuilder()
        joinBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetJoinBuilder() As IViewJoinBuilder
        ' The join, where, group by, having and order by steps all use FromTemplate builders, each
        ' created fresh on every call.
        Return New FromTemplateJoinBuilder
    End Function

    Private Shared Sub BuildViewWhere(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim whereBuilder As IViewWhereBuilder = GetWhereBuilder()
        whereBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetWhereBuilder() As IViewWhereBuilder
        Return New FromTemplateWhereBuilder
    End Function

    Private Shared Sub BuildViewGroupBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim groupByBuilder As IViewGroupByBuilder = GetGroupByBuilder()
        groupByBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetGroupByBuilder() As IViewGroupByBuilder
        Return New FromTemplateGroupByBuilder
    End Function

    Private Shared Sub BuildViewHaving(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim havingBuilder As IViewHavingBuilder = GetHavingBuilder()
        havingBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetHavingBuilder() As IViewHavingBuilder
        Return New FromTemplateHavingBuilder
    End Function

    Private Shared Sub BuildViewOrderBy(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim orderByBuilder As IViewOrderByBuilder = GetOrderByBuilder()
        orderByBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetOrderByBuilder() As IViewOrderByBuilder
        Return New FromTemplateOrderByBuilder
    End Function

    Private Shared Sub BuildViewQuery(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

        Dim queryBuilder As IViewQueryBuilder = GetQueryBuilder()
        queryBuilder.Build(viewInfo, queryInfo)

    End Sub

    Private Shared Function GetQueryBuilder() As IViewQueryBuilder
        ' Supplies the final step, run once all clause builders have finished with the query.
        Return New QueryBuilder()
    End Function

End Class
