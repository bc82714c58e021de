Imports System.Drawing
Imports SEQUEL.Data
Imports SEQUEL.Design.Builders
Imports SEQUEL.Design.Map
Imports SEQUEL.Design.Map.Wizard
Imports SEQUEL.iSeries
Imports Xunit

' The map wizard on the customer view QGPL/CUST, as the host's parser describes it.
Public Class MapWizardTests

    ''' <summary>
    ''' The column types drive the output in the tests below: NAME and CITY are character values and
    ''' get quoted in CASE, SALES is packed and is not, and SINCE is a date and is wrapped in CHAR()
    ''' in merge text.
    ''' </summary>
    Private Shared Function Customers() As HostView
        Dim host As New HostView()
        host.Clauses(SQLClauseType.clselect) = "SELECT CUSNO.CUST, NAME.CUST, ADDR.CUST, CITY.CUST, SALES.CUST, SINCE.CUST"
        host.Clauses(SQLClauseType.clfrom) = "FROM QGPL/CUST"
        ' One select record per field, each with file CUST and no alias or expression.
        host.Records(SQLClauseType.clselect) = {"CUSNO", "NAME", "ADDR", "CITY", "SALES", "SINCE"}.Select(Function(f) HostView.SelectRecord(f, "CUST")).ToArray()
        host.Records(SQLClauseType.clfrom) = {String.Join(vbTab, {"QGPL", "CUST", "", "", ""})}
        host.FileFields("CUST") = {"CUSNO", "NAME", "ADDR", "CITY", "SALES", "SINCE"}
        host.AddColumn("CUSNO", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED)
        host.AddColumn("NAME", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR)
        host.AddColumn("ADDR", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR)
        host.AddColumn("CITY", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR)
        host.AddColumn("SALES", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED)
        host.AddColumn("SINCE", "CUST", SEQUELcolumn.ColumnDataTypes.COLUMN_DATE)
        Return host
    End Function

    <Fact>
    Public Sub FinishProcess_SavesTheMapViewAndItsScript()
        Dim system As New HostSystem()
        ' "<ADDR>, <CITY>" becomes CAT(ADDR.CUST, ', ', CITY.CUST) for Addr, and "&lt;NAME&gt;"
        ' becomes NAME.CUST for Text. The apostrophe in the FTP password is doubled in the script,
        ' giving 'it''s'.
        Dim data As New WizardData() With {
            .OriginalView = Customers().View(), .SystemAdaptor = system, .SystemName = "HOST",
            .LibraryName = "QGPL", .ViewName = "CUST", .NewLibraryName = "MAPS", .NewViewName = "CUSTMAP",
            .Address = "<ADDR>, <CITY>", .BalloonHtml = "&lt;NAME&gt;", .MarkerColorField = "SALES",
            .CreateXml = True, .XmlFileLocation = "/maps/cust.xml", .FtpXmlFile = True, .FtpServer = "web",
            .FtpUserName = "map", .FtpPassword = "it's", .FtpLocation = "/htdocs", .CreateSwiScript = True,
            .HtmlPage = "http://web/map.htm", .NewScriptLibrary = "MAPS", .NewScriptName = "CUSTMAP"}
        ' The single rule SALES > 1000 gives Red, which becomes the CASE expression written for
        ' the Color column.
        data.MarkerColorList.Add(New MarkerColorCondition() With {.Condition = Condition.GreaterThan, .Values = "1000", .Color = Color.Red})
        Dim messages As New List(Of String)
        Dim state As New FinishProcess.FinishState()

        ' EndInvoke blocks until the finish run is over, so state and system.Saved are complete
        ' when the asserts run.
        FinishProcess.EndInvoke(FinishProcess.BeginInvoke(data, Sub(m, c) messages.Add(m), Nothing, state))

        Assert.Equal(FinishProcessResultType.Success, state.FinishResult)
        ' The view is saved before the script. Map fields left unset each become an empty literal
        ' column, so all ten named columns are always present.
        Assert.Equal({"VIEW MAPS/CUSTMAP" & vbLf & String.Join(vbCrLf, {"SELECT",
            vbTab & "CAT(ADDR.CUST, ', ', CITY.CUST) NAME(Addr)", vbTab & ", '' NAME(Lat)", vbTab & ", '' NAME(Lng)",
            vbTab & ", NAME.CUST NAME(Text)", vbTab & ", '' NAME(Label)", vbTab & ", '' NAME(Tab)", vbTab & ", '' NAME(Size)",
            vbTab & ", '' NAME(ID)", vbTab & ", CASE  WHEN SALES.CUST > 1000  THEN 'Red' ELSE '' END  NAME(Color)", vbTab & ", '' NAME(Custom)",
            "FROM", vbTab & "QGPL/CUST ", " "}),
            "SCRIPT MAPS/CUSTMAP" & vbLf & String.Join(vbLf, {
            "*Map data of view MAPS/CUSTMAP",
            " EXECUTE VIEW(MAPS/CUSTMAP) OUTPUT(*IFS) TOSTMF('/maps/cust.xml') DOCTYPE(*XML) REPLACE(*YES)",
            " FTPSTMF SERVER('web') USER('map') PASSWORD('it''s') STMF('/maps/cust.xml') RMTDIR('/htdocs')",
            "*Show the map in the web interface",
            " WEBLINK URL('http://web/map.htm')"})}, system.Saved)
    End Sub

    <Fact>
    Public Sub FinishProcess_EndsAsFailureWhenRunningTheSavedScriptThrows()
        ' The test's system is no SystemAdaptor, so running the saved script throws on the pool thread.
        Dim system As New HostSystem()
        Dim data As New WizardData() With {
            .OriginalView = Customers().View(), .SystemAdaptor = system, .SystemName = "HOST",
            .LibraryName = "QGPL", .ViewName = "CUST", .NewLibraryName = "MAPS", .NewViewName = "CUSTMAP",
            .Address = "<ADDR>", .CreateXml = True, .XmlFileLocation = "/maps/cust.xml", .RunScript = True,
            .NewScriptLibrary = "MAPS", .NewScriptName = "CUSTMAP"}
        Dim state As New FinishProcess.FinishState()

        ' The callback only has to exist. The test waits on the handle instead of EndInvoke and
        ' checks the state afterwards.
        Dim run As IAsyncResult = FinishProcess.BeginInvoke(data, Sub(m, c) Console.Write(""), Nothing, state)

        ' The 30-second bound makes a hang fail the test instead of blocking the run.
        Assert.True(run.AsyncWaitHandle.WaitOne(30000), "The run never completed.")
        Assert.Equal(FinishProcessResultType.Failure, state.FinishResult)
        ' Two saves, the view and its script, are made before running the script fails.
        Assert.Equal(2, system.Saved.Count)
    End Sub

    <Fact>
    Public Sub CaseBuilder_DoublesAnApostropheInACharacterValue()
        Dim conditions As New List(Of ICaseCondition) From {
            New MarkerIdCondition() With {.Condition = Condition.Equality, .Values = "O'BRIEN", .Id = "B"}}

        ' The apostrophe in O'BRIEN is doubled inside the quoted literal. The doubled spaces are
        ' part of the text CaseBuilder writes.
        Assert.Equal("CASE  WHEN NAME.CUST = 'O''BRIEN'  THEN 'B' ELSE '' END ",
                     New CaseBuilder().GetCaseStatement(FieldTextParser.FindField(Customers().View(), "NAME"), conditions))
    End Sub

    <Fact>
    Public Sub CaseBuilder_QuotesOnlyCharacterValuesAndGivesAnEmptyLiteralWithoutConditions()
        Dim view As SEQUELobject = Customers().View()
        Dim byCity As New List(Of ICaseCondition) From {
            New MarkerIdCondition() With {.Condition = Condition.Equality, .Values = "BOSTON", .Id = "B"},
            New MarkerIdCondition() With {.Condition = Condition.NotEqual, .Values = "BOSTON", .Id = "C"}}
        Dim bySales As New List(Of ICaseCondition) From {
            New MarkerSizeCondition() With {.Condition = Condition.LessThanEqualTo, .Values = "10", .Size = "small"}}
        Dim builder As New CaseBuilder()

        ' CITY is a character column, so both values are quoted. Each condition adds its own WHEN,
        ' in list order.
        Assert.Equal("CASE  WHEN CITY.CUST = 'BOSTON'  THEN 'B' WHEN CITY.CUST <> 'BOSTON'  THEN 'C' ELSE '' END ",
                     builder.GetCaseStatement(FieldTextParser.FindField(view, "CITY"), byCity))
        ' "sales" in lower case still finds SALES. Its packed value 10 is written without quotes.
        Assert.Equal("CASE  WHEN SALES.CUST <= 10  THEN 'small' ELSE '' END ", builder.GetCaseStatement(FieldTextParser.FindField(view, "sales"), bySales))
        ' With no conditions the result is just the empty literal, not a CASE expression.
        Assert.Equal("''", builder.GetCaseStatement(FieldTextParser.FindField(view, "CITY"), New List(Of ICaseCondition)))
    End Sub

    <Fact>
    Public Sub FieldTextParser_JoinsTextAndFieldsAsTheViewsDatabaseWrites()
        Dim host As HostView = Customers()
        Dim adaptor As SEQUELColumnListAdaptor = SEQUELColumnListAdaptor.GetObject()
        Dim info As New MergeInformation()

        ' Literal text is quoted and the date field is wrapped in CHAR(). The single quotes in
        ' ('best') come out as backticks.
        Assert.Equal("'Since ', CHAR(SINCE.CUST), ' (`best`)'", FieldTextParser.ParseMergeText(host.View(), "Since <SINCE> ('best')", adaptor, info))
        Assert.True(info.HasField AndAlso info.HasFunction)
        Assert.Equal(2, info.ClauseCount)

        ' The change is read by the next View() call, so the merge is then written with + and
        ' CONVERT. The date gets length 12 and style 101.
        host.DataBase = "*LOCAL"
        Assert.Equal("'No. ' + CONVERT(varchar(254), CUSNO.CUST) + ' since ' + CONVERT(varchar(12), SINCE.CUST, 101)",
                     FieldTextParser.ParseMergeText(host.View(), "No. <CUSNO> since <SINCE>", adaptor, New MergeInformation()))
        ' An unknown field name is not replaced and stays inside the quoted text, angle brackets
        ' included.
        Assert.Equal("'<UNKNOWN>'", FieldTextParser.ParseMergeText(host.View(), "<UNKNOWN>", adaptor, New MergeInformation()))
    End Sub

    <Fact>
    Public Sub BuildersGivenNothing_ThrowTheMessageTheirResourcesHold()
        ' Each director and the parser throw ArgumentNullException when given Nothing, and each
        ' message carries that builder's own resource text.
        Assert.Contains("View builder can not be null.", Assert.Throws(Of ArgumentNullException)(
            Sub() Call New MapViewDirector().Buildup(Nothing, New ViewInformation(), New QueryInformation())).Message)
        Assert.Contains("Script builder can not be null.", Assert.Throws(Of ArgumentNullException)(
            Sub() Call New MapScriptDirector().Buildup(Nothing, New ScriptBuilderInformation(), New ScriptInformation())).Message)
        Assert.Contains("View can not be null.", Assert.Throws(Of ArgumentNullException)(
            Sub() FieldTextParser.ParseMergeText(Nothing, "<CITY>", SEQUELColumnListAdaptor.GetObject(), New MergeInformation())).Message)
    End Sub

End Class
