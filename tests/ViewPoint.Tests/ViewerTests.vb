Imports SEQUEL.Data

' The result window (frmViewer) on a view as the host describes it: its grid filled as a fetch leaves it.
Public Class ViewerTests
    Implements IDisposable

    Private Const Inside As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly viewer As New frmViewer()

    Public Sub Dispose() Implements IDisposable.Dispose
        viewer.Dispose()
    End Sub

    ' Whole rows selected (the range's column edges are -1): the status bar counts their cells and totals them.
    <Fact>
    Public Sub QuickTotals_OfWholeRows_CountAndTotalEveryColumn()
        Dim columns As New SEQUELcolumns()
        columns.Add("QTY").ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
        columns.Add("PRICE").ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
        viewer.tmpViewObj = HostAnswers.Wrap(New SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SEQUELcolumns", Function(a) columns}})
        With viewer.grdView
            .Columns.Add("QTY")
            .Columns.Add("PRICE")
            .DataRowCount = 2
            .CellAt(1, 1).Value = 1
            .CellAt(1, 2).Value = 2
            .CellAt(2, 1).Value = 3
            .CellAt(2, 2).Value = 4
            .Selection.Ranges.Add(MidaVan.sgRangeType.sgRangeTypeRowRange, -1, 1, -1, 2)
        End With

        GetType(frmViewer).GetMethod("doQuickTotals", Inside).Invoke(viewer, Nothing)

        Assert.Equal("Count: 4" & Space(5) & "Tot: 10", viewer.StatusLabel2.Text)
    End Sub

    ' Subtotals asked for before all records are in: each time, the user is asked to retrieve the rest first.
    <Fact>
    Public Sub Subtotals_AfterTheRetrievePromptWasCancelled_AskAgain()
        viewer.tmpViewObj = New SEQUELobject()
        viewer.tmpViewObj.Subtotals.GrandTotal = True
        Dim prompts As Integer
        ViewPoint.modCommon.appTaskVisible = True
        Try
            Using answer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler answer.Tick, Sub()
                                            For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Text = "Subtotals").ToArray()
                                                ' The retrieve prompt is the box with Yes, No and Cancel; it is cancelled.
                                                If box.Controls.OfType(Of Button)().Count() = 3 Then prompts += 1
                                                box.Close()
                                            Next
                                        End Sub
                answer.Start()
                For i As Integer = 1 To 2
                    GetType(frmViewer).GetMethod("DoSubtotals", Inside).Invoke(viewer, {False})
                Next
            End Using
        Finally
            ViewPoint.modCommon.appTaskVisible = False
        End Try
        Assert.Equal(2, prompts)
    End Sub

    ' A prompt declined on Reprompt completes the request with "Cancelled Prompt": no records are fetched for it.
    <Fact>
    Public Sub DeclinedReprompt_FetchesNoRecords()
        Dim fetches As New List(Of String)
        viewer.tmpViewObj = HostAnswers.Wrap(New SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"GetRecord", Function(a)
                              fetches.Add(CStr(a(0)))
                              Return Nothing
                          End Function}})
        viewer.tmpViewObj.Subtotals.Loaded = True

        viewer.tmpViewObj.RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.MissingVariableValue, "Cancelled Prompt", 0})

        Assert.Empty(fetches)
    End Sub

    ' Viewer settings: footer text that fits the footer height (one inch) leaves the height as it is.
    <Fact>
    Public Sub FooterTextThatFits_KeepsTheFooterHeight()
        viewer.grdView.Styles.Add("PageFooter")
        Using settings As Form = CType(Activator.CreateInstance(GetType(frmViewer).Assembly.GetType("ViewPoint.frmViewerCfg"), True), Form)
            Dim cfg As Object = settings
            cfg.myFrmViewer = viewer
            cfg.txtRptFooterHt.Text = "1.00"""
            cfg.txtRptFooter.Text = "Page footer"
            Assert.Equal("1.00""", cfg.txtRptFooterHt.Text)
        End Using
    End Sub

    ' Viewer settings: header text taller than the header height (0.05 inch) grows the height.
    <Fact>
    Public Sub HeaderTextTallerThanTheHeader_GrowsTheHeaderHeight()
        viewer.grdView.Styles.Add("PageHeader")
        Using settings As Form = CType(Activator.CreateInstance(GetType(frmViewer).Assembly.GetType("ViewPoint.frmViewerCfg"), True), Form)
            Dim cfg As Object = settings
            cfg.myFrmViewer = viewer
            cfg.txtRptHeaderHt.Text = "0.05"""
            cfg.txtRptHeader.Text = "Page header"
            Assert.True(Val(cfg.txtRptHeaderHt.Text) > 0.05, cfg.txtRptHeaderHt.Text)
        End Using
    End Sub

    ' Client report: a variable value holding the quote its formula text is written in reaches the formula field of
    ' its name as one string (the quote is doubled), in single quotes on *SEQUEL and in double quotes on *LOCALSYS.
    <Theory>
    <InlineData("*SEQUEL", "O'Brien", "'O''Brien'")>
    <InlineData("*LOCALSYS", "12"" pipe", """12"""" pipe""")>
    Public Sub ReportVariableWithItsQuote_ReachesItsFormulaAsOneString(database As String, value As String, formula As String)
        Dim defFile As String = Path.GetTempFileName()
        Dim dataFile As String = Path.GetTempFileName()
        Try
            File.WriteAllText(defFile, "<Report><Formula Name=""CUSTOMER""></Formula></Report>")
            File.WriteAllText(dataFile, "data")
            Dim real As New SEQUELobject() With {.SEQUELvariables = New SEQUELvariables()}
            GetType(SEQUELvariables).GetProperty("SEQUELObject", Inside).SetValue(real.SEQUELvariables, real)
            real.SEQUELvariables.Add("CUSTOMER", SEQUELvariable.ValidVariableTypes.Qstring, "20", "", "", "", "", "", "").VariableValue = value
            Using report As New frmCrystal2()
                report.ascobject = HostAnswers.Wrap(real, New Dictionary(Of String, Func(Of Object(), Object)) From {
                    {"get_Syntax", Function(a) "*SEQUEL"},
                    {"get_DataBase", Function(a) database},
                    {"get_ReportDefFile", Function(a) defFile},
                    {"get_ReportDataFile", Function(a) dataFile},
                    {"LoadClientReportDef", Function(a) 2},
                    {"LoadClientReportdata", Function(a)
                                                 real.RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.Normal, "", 0})
                                                 Return Nothing
                                             End Function}})

                report.PCReportDisplay()

                Assert.Equal(formula, report.crxReport.DataDefinition.FormulaFields.First().Text)
            End Using
        Finally
            File.Delete(defFile)
            File.Delete(dataFile)
        End Try
    End Sub
End Class
