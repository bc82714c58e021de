Imports System.IO
Imports ExcelAddInVP
Imports Microsoft.Office.Tools.Ribbon
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

' The add-in as Excel starts it (the example's host part), on the Excel stand-in.
Public Class AddInTests

    ''' <summary>
    ''' Passes an ApplicationClass with one added workbook to StartAddIn, so Startup finds an active
    ''' workbook; the ribbon comes from CreateRibbonObjects before Startup runs.
    ''' </summary>
    <Fact>
    Public Sub StartedAddInBuildsTheViewPointRibbon()
        Dim excel As New Excel.ApplicationClass
        excel.Workbooks.Add()
        Dim ribbon As RibbonBase = ExcelHost.ExcelHost.StartAddIn(New ThisAddIn(excel))

        Dim group = ribbon.Tabs.Single(Function(t) t.Label = "ViewPoint").Groups.Single()
        Assert.Equal("SEQUEL", group.Label)
        ' Separators have neither a button nor a combo box label, so they appear as Nothing; index
        ' 1 is the split button, labelled Refresh, whose own items are checked next.
        Assert.Equal({"Add View", "Refresh", "View References", Nothing, "Extendable Area", "Query Variable", Nothing, "Quick GoTo", "DEBUG", "Proof Of Concept 11.13"},
                     group.Items.Select(Function(i) If(TryCast(i, RibbonButton)?.Label, TryCast(i, RibbonComboBox)?.Label)))
        Assert.Equal({"Refresh All", "Select View(s)"}, CType(group.Items(1), RibbonSplitButton).Items.Cast(Of RibbonButton).Select(Function(b) b.Label))
        ' Only six labels remain once hidden items and separators are dropped: DEBUG and Proof Of
        ' Concept 11.13 are built but not shown.
        Assert.Equal({"Add View", "Refresh", "View References", "Extendable Area", "Query Variable", "Quick GoTo"},
                     group.Items.Where(Function(i) i.Visible AndAlso TypeOf i IsNot RibbonSeparator).Select(Function(i) If(TryCast(i, RibbonButton)?.Label, TryCast(i, RibbonComboBox)?.Label)))
        Assert.NotNull(CType(group.Items(0), RibbonButton).Image)
    End Sub

    <Fact>
    Public Sub ViewDefinitionStoredInTheWorkbookReadsBack()
        ' A fixed temp path, so each run overwrites the previous file.
        Dim file As String = Path.Combine(Path.GetTempPath(), "ExcelAddInVP.Tests.xlsx")
        Dim excel As New Excel.ApplicationClass
        Dim book = excel.Workbooks.Add()
        ' The workbook name matches the view's RangeName and RangeAddress, so the stored
        ' definition points at a range that exists.
        book.Names.Add("NB_ORDERS_120000", "=Sheet1!$B$2:$D$5")
        ' Startup makes this workbook's manager Common.XmlDataManager, which the save below writes
        ' through.
        ExcelHost.ExcelHost.StartAddIn(New ThisAddIn(excel))
        Dim view As New XmlDataManagerClass.ViewDefinition With {
            .System = "LOCALHOST", .Library = "SALESLIB", .ViewName = "ORDERS", .ViewDesc = "Open orders", .ViewType = "SQL",
            .PromptOnOpen = False, .IncludeHeaderRow = True, .MaxNumberOfRecords = 50, .ReturnedDataRowCount = 3,
            .ReturnedColumnCount = 3, .RangeColumnCount = 3, .SheetName = "Sheet1", .RangeStart = "Sheet1!$B$2",
            .RangeName = "NB_ORDERS_120000", .RangeAddress = "=Sheet1!$B$2:$D$5", .LoadSequence = 1,
            .SelectedColumnNames = "Order@Amount@", .SelectedColumnCount = 2, .DynamicColumnsRange = "=Sheet1!$E$3:$F$5",
            .ColumnRanges = "LC_ORDERS_120000_B@=Sheet1!$B$3:$B$5^LC_ORDERS_120000_C@Customer-Removed^"}
        view.VariableList.Add(New XmlDataManagerClass.ViewDefinition.VariableInfo With {.Name = "REGION", .ValueRangeAddress = "Sheet1!$A$1"})

        ' The definition is written into the workbook before SaveAs, so it travels with the file.
        Common.XmlDataManager.SaveViewDefXml(view)
        book.SaveAs(file)
        book.Close()
        ' The reopened workbook is a new Workbook object with no entry in the add-in's dictionary,
        ' so its manager is created fresh and reads the stored definitions.
        excel.Workbooks.Open(file)

        Dim read = Common.XmlDataManager.AllViewDefs.Single()
        Assert.Equal(view.ID, read.ID)
        ' The type saved as SQL is expected back as SQLP, with P added; the ampersand test expects
        ' the same for SQLVIEW.
        Assert.Equal({"LOCALHOST", "SALESLIB", "ORDERS", "Open orders", "SQLP", "Sheet1", "Sheet1!$B$2", "=Sheet1!$B$2:$D$5", "NB_ORDERS_120000", "Order@Amount@", "=Sheet1!$E$3:$F$5"},
                     {read.System, read.Library, read.ViewName, read.ViewDesc, read.ViewType, read.SheetName, read.RangeStart, read.RangeAddress, read.RangeName, read.SelectedColumnNames, read.DynamicColumnsRange})
        Assert.Equal({50, 3, 3, 3, 1, 2}, {read.MaxNumberOfRecords, read.ReturnedDataRowCount, read.ReturnedColumnCount, read.RangeColumnCount, read.LoadSequence, read.SelectedColumnCount})
        Assert.False(read.PromptOnOpen)
        Assert.True(read.IncludeHeaderRow AndAlso read.LoadedFromXml)
        ' Each ^-separated ColumnRanges entry gives the name before its @, so the two entries
        ' yield the _B and _C names.
        Assert.Equal({"LC_ORDERS_120000_B", "LC_ORDERS_120000_C"}, read.OldDataRangeNames)
        Assert.Equal("REGION=Sheet1!$A$1", String.Join("^", read.VariableList.Select(Function(v) v.Name & "=" & v.ValueRangeAddress)))
    End Sub

    ''' <summary>
    ''' Every stored sheet name and address below contains an ampersand, which XML text must escape.
    ''' </summary>
    <Fact>
    Public Sub ViewOnASheetWithAnAmpersandSavedTwiceReadsBack()
        ' A file of its own, so this test never reads the other test's workbook.
        Dim file As String = Path.Combine(Path.GetTempPath(), "ExcelAddInVP.Tests.Ampersand.xlsx")
        Dim excel As New Excel.ApplicationClass
        Dim book = excel.Workbooks.Add()
        CType(book.Worksheets(1), Excel.Worksheet).Name = "Sales & Costs"
        book.Names.Add("NB_ORDERS_120000", "='Sales & Costs'!$B$2:$D$5")
        ExcelHost.ExcelHost.StartAddIn(New ThisAddIn(excel))
        Dim view As New XmlDataManagerClass.ViewDefinition With {
            .System = "LOCALHOST", .Library = "SALESLIB", .ViewName = "ORDERS", .ViewDesc = "Orders & returns", .ViewType = "SQLVIEW",
            .SheetName = "Sales & Costs", .RangeStart = "Sales & Costs!$B$2", .RangeName = "NB_ORDERS_120000", .RangeAddress = "=Sales & Costs!$B$2:$D$5"}
        view.VariableList.Add(New XmlDataManagerClass.ViewDefinition.VariableInfo With {.Name = "REGION", .ValueRangeAddress = "Sales & Costs!$A$1"})

        Common.XmlDataManager.SaveViewDefXml(view)
        book.SaveAs(file)
        book.Close()
        book = excel.Workbooks.Open(file)
        ' The read-back definition is written again and saved, so the asserts check values after
        ' two writes and two reads.
        Common.XmlDataManager.UpdateViewDefXml(Common.XmlDataManager.AllViewDefs.Single())
        book.Save()
        book.Close()
        excel.Workbooks.Open(file)

        Dim read = Common.XmlDataManager.AllViewDefs.Single()
        Assert.Equal({"Orders & returns", "SQLVIEWP", "Sales & Costs", "REGION=Sales & Costs!$A$1"},
                     {read.ViewDesc, read.ViewType, read.SheetName, read.VariableList.Single().Name & "=" & read.VariableList.Single().ValueRangeAddress})
    End Sub

    <Fact>
    Public Sub RenamingASheetToANameWithAnAmpersandKeepsItsView()
        Dim excel As New Excel.ApplicationClass
        Dim book = excel.Workbooks.Add()
        book.Names.Add("NB_ORDERS_120000", "=Sheet1!$B$2:$D$5")
        ExcelHost.ExcelHost.StartAddIn(New ThisAddIn(excel))
        Dim view As New XmlDataManagerClass.ViewDefinition With {
            .System = "LOCALHOST", .Library = "SALESLIB", .ViewName = "ORDERS", .ViewType = "SQLVIEW", .SheetName = "Sheet1",
            .RangeStart = "Sheet1!$B$2", .RangeName = "NB_ORDERS_120000", .RangeAddress = "=Sheet1!$B$2:$D$5", .DynamicColumnsRange = "=Sheet1!$E$2:$F$5"}
        Common.XmlDataManager.SaveViewDefXml(view)
        ' SaveViewDefXml does not put the view in AllViewDefs here, so the test adds it for
        ' CheckForWorkbookChanges to find without reopening.
        Common.XmlDataManager.AllViewDefs.Add(view)

        CType(book.Worksheets("Sheet1"), Excel.Worksheet).Name = "Sales & Costs"
        ' Set only around the check and reset after it, since Common is shared by all tests.
        Common.ViewpointReferencesDefined = True
        Common.XmlDataManager.CheckForWorkbookChanges()
        Common.ViewpointReferencesDefined = False

        ' The rename reaches the dynamic columns address: Sheet1 becomes Sales & Costs in
        ' =Sheet1!$E$2:$F$5.
        Assert.Equal("=Sales & Costs!$E$2:$F$5", Common.XmlDataManager.AllViewDefs.Single().DynamicColumnsRange)
        ' After the rename is written back, the workbook still holds exactly one part in the
        ' urn:viewpoint-refresh namespace.
        Assert.Single(book.CustomXMLParts.SelectByNamespace("urn:viewpoint-refresh").Cast(Of Object))
    End Sub
End Class
