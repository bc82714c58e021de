Imports System.Text
Imports SEQUEL.iSeries

''' <summary>Builds the complete query for the View.</summary>
Public Class QueryBuilder : Implements IViewQueryBuilder

#Region "Declarations"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_SELECT As String = "SELECT"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_FROM As String = "FROM"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_AND As String = " AND "

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_WHERE As String = "WHERE"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_GROUPBY As String = "GROUP BY"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_HAVING As String = "HAVING"

    ''' <summary>Used for formatting of a view.</summary>
    Private Const STR_ORDERBY As String = "ORDER BY"

#End Region

#Region "Constructor"
#End Region

#Region "Public Methods"

    ''' <summary>Build the SQL query text for the view.</summary>
    ''' <param name="viewInfo">View information object to use to build it.</param>
    ''' <param name="queryInfo">Query information object to store the query text in.</param>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) Implements IViewQueryBuilder.Build
        ' The clause order is fixed here. Each Get method returns an empty string for an empty
        ' optional clause, so no keyword is written for it.
        Dim sqlQuery As StringBuilder = New StringBuilder

        sqlQuery.Append(GetSelectClause(queryInfo))
        sqlQuery.Append(GetFromClause(queryInfo))
        sqlQuery.Append(GetJoinClause(queryInfo))
        sqlQuery.Append(GetWhereClause(queryInfo))
        sqlQuery.Append(GetGroupByClause(queryInfo))
        sqlQuery.Append(GetHavingClause(queryInfo))
        sqlQuery.Append(GetOrderByClause(queryInfo))


        ' Replaces any earlier QueryText.
        queryInfo.QueryText = sqlQuery.ToString
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>Form the select clause from the select clause object.</summary>
    ''' <param name="queryInfo">View infomration to use for the formatting.</param>
    ''' <returns>Formatted string of the select clause.</returns>
    Private Shared Function GetSelectClause(ByVal queryInfo As IQueryInformation) As String
        ' Modifiers follow SELECT on the same line, each preceded by one space. With no
        ' modifiers, the text is a bare SELECT.
        Dim selectClause As StringBuilder = New StringBuilder(STR_SELECT)
        Dim firstField As Boolean = True

        For Each modifier As SelectModifier In queryInfo.SelectModifiers
            selectClause.Append(" ")
            selectClause.Append(modifier.ToString)     'modifiers
        Next

        ' Each column goes on its own line indented by a tab, and a leading comma is added
        ' from the second column on. Columns A and B give "SELECT\r\n\tA\r\n\t, B". An empty
        ' select list is not rejected; only SELECT and the modifiers are written.
        For Each selectText As ISelectClauseInformation In queryInfo.SelectClause
            With selectClause
                .Append(ControlChars.CrLf)
                .Append(ControlChars.Tab)

                'leave out the comma and space on the first record.
                If Not firstField Then
                    .Append(", ")
                End If

                .Append(selectText.ToString())
            End With
            firstField = False
        Next

        Return selectClause.ToString()
    End Function

    ''' <summary>Form the from clause from the from clause object.</summary>
    ''' <param name="queryInfo">View infomration to use for the formatting.</param>
    ''' <returns>Formatted string of the from clause.</returns>
    Private Shared Function GetFromClause(ByVal queryInfo As IQueryInformation) As String
        Dim fromClause As StringBuilder = New StringBuilder
        Dim firstFile As Boolean = True

        ' FROM is the only clause that must be non-empty. With no files, no text is built at
        ' all.
        If queryInfo.FromClause.Count = 0 Then
            Throw New ArgumentException("From clause is empty, at least one file must be selected for a valid SEQUEL view.")
        End If

        'Note:  This is an implicit join:
        '     from file1, file2
        '     where file1.id = file2.id
        '
        '     is a better way to represent this information.

        fromClause.Append(ControlChars.CrLf)
        fromClause.Append(STR_FROM)

        For Each fromText As IFromClauseInformation In queryInfo.FromClause
            With fromClause
                .Append(ControlChars.CrLf)
                .Append(ControlChars.Tab)

                'leave out the comma and space on the first record.
                If Not firstFile AndAlso fromText.JoinClause Is Nothing Then
                    .Append(", ")
                End If

                .Append(fromText.ToString())
            End With
            firstFile = False
        Next

        Return fromClause.ToString
    End Function

    ''' <summary>Form the join clause from the join clause object.</summary>
    ''' <param name="queryInfo">View information to use for the formatting.</param>
    ''' <returns>Formatted string of the join clause.</returns>
    Private Shared Function GetJoinClause(ByVal queryInfo As IQueryInformation) As String
        ' This part is always written: a leading space, a line break and, only when there are
        ' join conditions to follow it, JoinType.
        Dim joinClause As StringBuilder = New StringBuilder(" ")
        Dim firstJoin As Boolean = True

        joinClause.Append(ControlChars.CrLf)
        If queryInfo.JoinClause.Count > 0 Then joinClause.Append(queryInfo.JoinType)
        joinClause.Append(" ")

        For Each singleJoinclause As IJoinClauseInformation In queryInfo.JoinClause
            With joinClause
                .Append(ControlChars.CrLf)
                .Append(ControlChars.Tab)

                'leave out the word AND on the first record.
                If Not firstJoin Then
                    ' Join conditions after the first are separated by AND.
                    .Append(STR_AND)
                End If

                .Append(singleJoinclause.ToString())
            End With
            firstJoin = False
        Next

        Return joinClause.ToString()
    End Function

    ''' <summary>Form the where clause from the where clause object.</summary>
    ''' <param name="queryInfo">View information to use for the formatting.</param>
    ''' <returns>Formatted string of the where clause.</returns>
    Private Shared Function GetWhereClause(ByVal queryInfo As IQueryInformation) As String
        Dim whereClause As StringBuilder = New StringBuilder
        ' AND is written only after a condition whose IsJoin is True, and the first condition
        ' never gets one. Any other connective must come from WhereText itself. For a join J,
        ' then filters F1 and F2, the output is "WHERE\r\n\tJ AND \r\n\tF1\r\n\tF2".
        Dim flgJoin As Boolean

        If queryInfo.WhereClause.Count > 0 Then
            whereClause.Append(ControlChars.CrLf)
            whereClause.Append(STR_WHERE)

            For Each whereText As IWhereClauseInformation In queryInfo.WhereClause
                With whereClause
                    If flgJoin Then
                        .Append(STR_AND)
                    End If
                    .Append(ControlChars.CrLf)
                    .Append(ControlChars.Tab)
                    .Append(whereText.WhereText)
                    flgJoin = whereText.IsJoin
                End With
            Next
        End If

        Return whereClause.ToString()
    End Function

    ''' <summary>Form the group by clause from the group by clause object.</summary>
    ''' <param name="queryInfo">View information to use for the formatting.</param>
    ''' <returns>Formatted string of the group by clause.</returns>
    Private Shared Function GetGroupByClause(ByVal queryInfo As IQueryInformation) As String
        Dim groupByClause As StringBuilder = New StringBuilder
        Dim firstGroupBy As Boolean = True

        If queryInfo.GroupByClause.Count > 0 Then
            groupByClause.Append(ControlChars.CrLf)
            groupByClause.Append(STR_GROUPBY)

            For Each groupByRecord As IGroupByInformation In queryInfo.GroupByClause
                With groupByClause
                    .Append(ControlChars.CrLf)
                    .Append(ControlChars.Tab)

                    'leave out the comma on the first record.
                    If Not firstGroupBy Then
                        .Append(", ")
                    End If

                    .Append(groupByRecord.GroupByText)
                End With
                firstGroupBy = False
            Next

        End If

        Return groupByClause.ToString()
    End Function

    ''' <summary>Form the having clause from the having clause object.</summary>
    ''' <param name="queryInfo">View information to use for the formatting.</param>
    ''' <returns>Formatted string of the having clause.</returns>
    Private Shared Function GetHavingClause(ByVal queryInfo As IQueryInformation) As String
        Dim havingClause As StringBuilder = New StringBuilder

        If queryInfo.HavingClause.Count > 0 Then
            havingClause.Append(ControlChars.CrLf)
            havingClause.Append(STR_HAVING)

            'now we append the having conditionals
            For Each havingRecord As IHavingClauseInformation In queryInfo.HavingClause
                With havingClause
                    .Append(ControlChars.CrLf)
                    .Append(ControlChars.Tab)
                    .Append(havingRecord.HavingText)
                End With
            Next
        End If

        Return havingClause.ToString()
    End Function

    ''' <summary>Form the order by clause from the order by clause object.</summary>
    ''' <param name="queryInfo">View information to use for the formatting.</param>
    ''' <returns>Formatted string of the order by clause.</returns>
    Private Shared Function GetOrderByClause(ByVal queryInfo As IQueryInformation) As String
        Dim orderByClause As StringBuilder = New StringBuilder
        Dim firstOrderBy As Boolean = True

        If queryInfo.OrderByClause.Count > 0 Then
            orderByClause.Append(ControlChars.CrLf)
            orderByClause.Append(STR_ORDERBY)

            'now we append the order bys
            For Each orderByRecord As IOrderByClauseInformation In queryInfo.OrderByClause
                With orderByClause
                    .Append(ControlChars.CrLf)
                    .Append(ControlChars.Tab)

                    'leave out the comma on the first record.
                    If Not firstOrderBy Then
                        .Append(", ")
                    End If

                    .Append(orderByRecord.OrderByText)
                End With
                firstOrderBy = False
            Next
        End If

        Return orderByClause.ToString()
    End Function

#End Region

End Class
