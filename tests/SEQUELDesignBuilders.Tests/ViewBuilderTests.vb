Imports SEQUEL.Data
Imports SEQUEL.Design.Builders
Imports SEQUEL.iSeries
Imports Xunit

' A view's SQL built from a design: the template view QGPL/ORDERS, totals by region and state,
' as the host's parser splits it up.
Public Class ViewBuilderTests

    ''' <summary>
    ''' Each fact gets a fresh HostView, so a change such as the FROM clause set at 162 stays in
    ''' that one test. REGION and STATE are plain ORDERS fields. TOTAL has no file, and its select
    ''' record carries the alias TOTAL and the expression SUM(AMT.ORDERS) in places 10 and 11.
    ''' </summary>
    Private Shared Function OrdersByRegionAndState() As HostView
        Dim host As New HostView()
        ' SQLclause answers with this text, while SQLclauseArray answers with the records set at
        ' 109, with an empty first element put in front, so the records start at index 1.
        host.Clauses(SQLClauseType.clselect) = "SELECT REGION.ORDERS, STATE.ORDERS, SUM(AMT.ORDERS) NAME(TOTAL)"
        host.Clauses(SQLClauseType.clfrom) = "FROM QGPL/ORDERS"
        host.Clauses(SQLClauseType.clwhere) = "WHERE AMT.ORDERS > 0"
        ' A GROUP BY clause is enough to make isGrouping answer True. No group records are set, so
        ' SQLclauseArray for clgroup gives only {""}.
        host.Clauses(SQLClauseType.clgroup) = "GROUP BY REGION.ORDERS,STATE.ORDERS"
        host.Records(SQLClauseType.clselect) = {HostView.SelectRecord("REGION", "ORDERS"), HostView.SelectRecord("STATE", "ORDERS"),
                                                HostView.SelectRecord("TOTAL", "", "TOTAL", "SUM(AMT.ORDERS)")}
        ' A FROM record is library, file, then three empty places.
        host.Records(SQLClauseType.clfrom) = {String.Join(vbTab, {"QGPL", "ORDERS", "", "", ""})}
        host.Records(SQLClauseType.clwhere) = {"AMT.ORDERS > 0"}
        ' GetFileFields raises one GotFileField event for each of these and then an empty end
        ' marker. CUSNO appears only here and not in the select list, which is what the
        ' ShowDetails test depends on.
        host.FileFields("ORDERS") = {"REGION", "STATE", "CUSNO", "AMT"}
        host.AddColumn("REGION", "ORDERS", SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR)
        host.AddColumn("STATE", "ORDERS", SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR)
        ' A derived column is described with an empty file name.
        host.AddColumn("TOTAL", "", SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED)
        Return host
    End Function

    ''' <summary>
    ''' The template may be Nothing, as in the QueryBuilder tests, which build select entries with
    ''' no view behind them.
    ''' </summary>
    Private Shared Function Column(template As SEQUELobject, field As String, file As String) As ISelectClauseInformation
        Dim info As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(template)
        info.FieldName = field
        info.FileName = file
        Return info
    End Function

    <Fact>
    Public Sub RegroupViewBuilder_GroupsTheTemplateTotalsByTheDesignColumns()
        ' Each View() call wraps new objects around the same HostView, so the answers follow the
        ' host's current clauses.
        Dim template As SEQUELobject = OrdersByRegionAndState().View()
        Dim design As New ViewInformation() With {.TemplateView = template, .UseTemplate = True}
        design.ViewColumns.Add(Column(template, "REGION", "ORDERS"))
        ' The added condition already starts with AND. The expected text shows it as its own line
        ' after the template's WHERE condition.
        design.AddWhereClauses.Add(New WhereClauseInformation() With {.WhereText = "AND REGION.ORDERS = 'EAST'"})
        Dim query As New QueryInformation()

        ' The builder writes the SQL into query.QueryText, which is the only thing the test
        ' checks.
        Call New RegroupViewBuilder().BuildView(design, query)

        ' STATE, grouped in the template, leaves the select list; the total stays, grouped by region.
        Assert.Equal(String.Join(vbCrLf, {"SELECT", vbTab & "REGION.ORDERS", vbTab & ", SUM(AMT.ORDERS) NAME(TOTAL)",
                                          "FROM", vbTab & "QGPL/ORDERS ", " ", "WHERE", vbTab & "AMT.ORDERS > 0",
                                          vbTab & "AND REGION.ORDERS = 'EAST'", "GROUP BY", vbTab & "REGION.ORDERS"}), query.QueryText)
    End Sub

    <Fact>
    Public Sub ShowDetailsViewBuilder_AddsDetailColumnsFoundInTheTemplateFiles()
        Dim template As SEQUELobject = OrdersByRegionAndState().View()
        Dim design As New ViewInformation() With {.TemplateView = template, .UseTemplate = True}
        design.ViewColumns.Add(Column(template, "REGION", "ORDERS"))
        ' The empty file name makes the builder look CUSNO up, and it is found in ORDERS through
        ' the host's field list.
        design.ViewColumns.Add(Column(template, "CUSNO", ""))
        Dim query As New QueryInformation()

        Call New ShowDetailsViewBuilder().BuildView(design, query)

        ' CUSNO is not in the template's select list: its file comes from the host's field list.
        Assert.Equal(String.Join(vbCrLf, {"SELECT", vbTab & "REGION.ORDERS", vbTab & ", CUSNO.ORDERS", vbTab & ", SUM(AMT.ORDERS) NAME(TOTAL)",
                                          "FROM", vbTab & "QGPL/ORDERS ", " ", "WHERE", vbTab & "AMT.ORDERS > 0",
                                          "GROUP BY", vbTab & "REGION.ORDERS", vbTab & ", CUSNO.ORDERS"}), query.QueryText)
    End Sub

    <Fact>
    Public Sub FromTemplateJoinBuilder_FollowsTheTemplateJoinsPastADeadEndToTheViewFiles()
        ' The clauses are changed before View() is called, so the proxy answers with four files
        ' and three join records.
        Dim host As HostView = OrdersByRegionAndState()
        host.Clauses(SQLClauseType.clfrom) = "FROM QGPL/ORDERS, QGPL/NOTES, QGPL/CUST, QGPL/REGIONS"
        host.Clauses(SQLClauseType.cljoin) = "JOIN ORDNO.ORDERS=ORDNO.NOTES AND CUSNO.ORDERS=CUSNO.CUST AND RGN.CUST=RGN.REGIONS"
        host.Records(SQLClauseType.clfrom) = {"ORDERS", "NOTES", "CUST", "REGIONS"}.Select(Function(f) String.Join(vbTab, {"QGPL", f, "", "", ""})).ToArray()
        ' A join record is field, file, "=", field, file, one for each condition in the JOIN
        ' clause.
        host.Records(SQLClauseType.cljoin) = {String.Join(vbTab, {"ORDNO", "ORDERS", "=", "ORDNO", "NOTES"}),
                                              String.Join(vbTab, {"CUSNO", "ORDERS", "=", "CUSNO", "CUST"}),
                                              String.Join(vbTab, {"RGN", "CUST", "=", "RGN", "REGIONS"})}
        Dim design As New ViewInformation() With {.TemplateView = host.View(), .UseTemplate = True}
        ' The files a map view's columns come from, as its from builder leaves them.
        Dim query As New QueryInformation()
        ' The view's own files are loaded before the builder runs. CUST then follows them in the
        ' result because the builder appends it.
        For Each file As String In {"ORDERS", "REGIONS"}
            query.FromClause.Add(New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = file, .Correlation = ""})
        Next

        Call New FromTemplateJoinBuilder().Build(design, query)

        ' The join to NOTES leads nowhere; the path to REGIONS goes on through CUST.
        Assert.Equal({"ORDERS", "REGIONS", "CUST"}, query.FromClause.Select(Function(f) f.File))
        ' The conditions are sorted before comparing, so the order in which the builder adds joins
        ' does not matter.
        Assert.Equal({"CUSNO.ORDERS = CUSNO.CUST", "RGN.CUST = RGN.REGIONS"}, query.JoinClause.Select(Function(j) j.ToString()).OrderBy(Function(j) j))
    End Sub

    <Fact>
    Public Sub QueryBuilder_WritesTheJoinTypeOnlyBeforeJoinConditions()
        ' JoinType is set, but there is no where entry marked IsJoin, so no JOIN keyword may
        ' appear.
        Dim query As New QueryInformation() With {.JoinType = "JOIN"}
        query.SelectClause.Add(Column(Nothing, "NAME", "CUST"))
        query.FromClause.Add(New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = "CUST", .Correlation = ""})

        Call New QueryBuilder().Build(Nothing, query)

        Assert.DoesNotContain("JOIN", query.QueryText)
    End Sub

    ''' <summary>
    ''' The first Build has no FROM entries and must throw. The second adds two files and must
    ''' succeed with the same where list.
    ''' </summary>
    <Fact>
    Public Sub QueryBuilder_JoinsConditionsWithAndOnlyAfterAJoinAndNeedsAFile()
        Dim query As New QueryInformation()
        query.SelectClause.Add(Column(Nothing, "NAME", "CUST"))
        ' IsJoin makes the builder end this line with " AND ". The line starting with OR gets no
        ' AND, as the expected text at 207 shows.
        query.WhereClause.Add(New WhereClauseInformation() With {.WhereText = "CUSNO.CUST = CUSNO.ORDERS", .IsJoin = True})
        query.WhereClause.Add(New WhereClauseInformation() With {.WhereText = "AMT.ORDERS > 0"})
        query.WhereClause.Add(New WhereClauseInformation() With {.WhereText = "OR AMT.ORDERS < -100"})

        Assert.Throws(Of ArgumentException)(Sub() Call New QueryBuilder().Build(Nothing, query))

        query.FromClause.Add(New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = "CUST", .Correlation = ""})
        query.FromClause.Add(New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = "ORDERS", .Correlation = ""})
        Call New QueryBuilder().Build(Nothing, query)

        ' The WHERE section is the end of the text because no GROUP BY was given.
        Assert.EndsWith(String.Join(vbCrLf, {"WHERE", vbTab & "CUSNO.CUST = CUSNO.ORDERS AND ", vbTab & "AMT.ORDERS > 0", vbTab & "OR AMT.ORDERS < -100"}), query.QueryText)
        ' The second file is written on its own line with a leading comma.
        Assert.Contains(String.Join(vbCrLf, {"FROM", vbTab & "QGPL/CUST", vbTab & ", QGPL/ORDERS"}), query.QueryText)
    End Sub

    <Fact>
    Public Sub TemplateBuilders_WithoutAViewDesign_ThrowTheirResourceMessage()
        ' A template builder given Nothing for the design throws ArgumentNullException, and its
        ' message holds the resource text.
        Dim ex As ArgumentNullException = Assert.Throws(Of ArgumentNullException)(Sub() Call New FromTemplateWhereBuilder().Build(Nothing, New QueryInformation()))
        Assert.Contains("View info is null", ex.Message)
    End Sub

End Class
