Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Win32
Imports SCPlugInMigration
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

' The migration of a ShowCase workbook, from the program's main form, on the Excel stand-in. The view each query
' was migrated to comes from the host, which refuses this machine: the test answers the Select View dialog as the
' user and the host would (system, library, view and its columns) and closes the messages.
Public Class MigrationTests

    Private Const BreadCrumbs As String = "SOFTWARE\SEQUEL ViewPoint\ShowCase Migration\"
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "SCPlugInMigration.Tests")
    Private ReadOnly messages As New List(Of String)

    ' A ShowCase workbook: two sheets of data with ShowCase's area names, and ScDataWorksheet listing two queries
    ' (C11 = count, from row 12: C name, D number) and their areas (S11 = count, from row 12: S query, T range,
    ' U field, V type, W area).
    Private Function ShowCaseWorkbook(Optional ByVal stockSheet As String = "Stock") As String
        Dim file As String = Path.Combine(folder, "Book.xlsm")
        Dim app As New Excel.ApplicationClass
        Dim book = app.Workbooks.Add()
        Dim sales As Excel.Worksheet = book.Worksheets(1)
        sales.Name = "Sales"
        sales.Range("A1:D4").Value = New Object(,) {{"Order", "Customer", "Amount", "Margin"}, {1001, "ACME", 250, 25}, {1002, "Globex", 120, 12}, {1003, "Initech", 75, 7}}
        sales.Range("C5").Formula = "=SUM(LinkedArea3)"
        Dim stock As Excel.Worksheet = book.Worksheets.Add(After:=sales)
        stock.Name = stockSheet
        stock.Range("A1:B5").Value = New Object(,) {{"Item", "Price"}, {"Bolt", 1}, {"Nut", 2}, {"Gear", 30}, {"Belt", 12}}
        Dim data As Excel.Worksheet = book.Worksheets.Add(After:=stock)
        data.Name = "ScDataWorksheet"
        data.Range("C11:D13").Value = New Object(,) {{2, Nothing}, {"Orders.dbq", 1}, {"Stock.dbq", 2}}
        Dim areas = New Object(,) {
            {1, "=Sales!$A$1", "F1", 8, "HeadingArea1"}, {1, "=Sales!$B$1", "F2", 8, "HeadingArea2"},
            {1, "=Sales!$C$1", "F3", 8, "HeadingArea3"}, {1, "=Sales!$A$2:$A$4", "F1", 4100, "LinkedArea1"},
            {1, "=Sales!$B$2:$B$4", "F2", 4100, "LinkedArea2"}, {1, "=Sales!$C$2:$C$4", "F3", 4100, "LinkedArea3"},
            {1, "=Sales!$D$2:$D$4", Nothing, 4160, "ExtendArea1"},
            {2, "=" & stockSheet & "!$A$2:$A$5", "F1", 4100, "LinkedArea4"}, {2, "=" & stockSheet & "!$B$2:$B$5", "F3", 4098, "LinkedArea5"}}
        data.Range("S11").Value = areas.GetLength(0)
        data.Range("T12:T20").NumberFormat = "@"
        data.Range("S12:W20").Value = areas
        For row = 0 To areas.GetLength(0) - 1
            book.Names.Add(areas(row, 4), areas(row, 1))
        Next
        data.Visible = Excel.XlSheetVisibility.xlSheetHidden
        book.SaveAs(file)
        app.Quit()
        Return file
    End Function

    Private Sub Answer()
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Visible OrElse TypeOf form Is MainFrm Then Continue For
            Dim dialog = TryCast(form, selectView)
            If dialog IsNot Nothing Then
                Dim main = Global.SCPlugInMigration.My.MyProject.Forms.MainFrm
                If dialog.txtDBQ.Text = "Orders.dbq" Then
                    main.g_objName = "ORDERS" : main.g_ViewDesc = "Open orders"
                    MainFrm.g_ViewColumns = {"Order", "Customer", "Amount"}
                Else
                    main.g_objName = "STOCK" : main.g_ViewDesc = "Stock items"
                    MainFrm.g_ViewColumns = {"Item", "Quantity", "Price"}
                End If
                main.g_system = "ARCHIVE" : main.g_lib = "VIEWS" : main.g_viewType = "SQL"
            Else
                messages.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(form)))
            End If
            ' Under Mono a window still owned by another when it is finalized at exit lays its owner out, which fails.
            form.Owner = Nothing
            form.Close()
        Next
    End Sub

    ' 028's Process button on the workbook, handed to click, with a user answering the windows it opens.
    Private Sub Migrate(ByVal file As String, ByVal click As Action(Of Action))
        Dim main = Global.SCPlugInMigration.My.MyProject.Forms.MainFrm
        Dim user As New Timer With {.Interval = 200}
        AddHandler user.Tick, Sub() Answer()
        Try
            main.Show()
            main.txtFileName.Text = file
            GetType(MainFrm).GetField("wk_safeFileName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, "Book.xlsm")
            user.Start()
            click(AddressOf main.btnProcess.PerformClick)
        Finally
            user.Stop()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MigrationNamesTheQueriesAreasAndStoresTheirViews()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim file As String = ShowCaseWorkbook()
        ' The breadcrumbs of the queries' earlier migration name a system this machine does not list.
        For Each query In {"Orders.dbq", "Stock.dbq"}
            Using key = Registry.CurrentUser.CreateSubKey(BreadCrumbs & query)
                key.SetValue("HostName", "ARCHIVE")
            End Using
        Next
        Try
            Migrate(file, Sub(click) click())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(BreadCrumbs.TrimEnd("\"c))
        End Try

        Assert.Equal({"A copy Of the original spreadsheet has been saved With the prefix, 'SAVE_’" & vbCrLf & "A new migrated spreadsheet has been saved with name of the original spreadsheet."}, messages)
        Assert.True(IO.File.Exists(Path.Combine(folder, "SAVE_Book.xlsm")))
        Dim app As New Excel.ApplicationClass
        Dim book = app.Workbooks.Open(file)
        Assert.Equal({"Sales", "Stock"}, book.Worksheets.Cast(Of Excel.Worksheet).Select(Function(s) s.Name))
        Dim names = book.Names.Cast(Of Excel.Name).ToDictionary(Function(n) System.Text.RegularExpressions.Regex.Replace(n.Name, "_\d{6}", "_ts"), Function(n) CStr(n.RefersTo))
        Assert.Equal(New SortedDictionary(Of String, String) From {
            {"HeadingArea1", "=Sales!$A$1"}, {"HeadingArea2", "=Sales!$B$1"}, {"HeadingArea3", "=Sales!$C$1"},
            {"LC_ORDERS_ts_A", "=Sales!$A$2:$A$4"}, {"LC_ORDERS_ts_B", "=Sales!$B$2:$B$4"}, {"LC_ORDERS_ts_C", "=Sales!$C$2:$C$4"},
            {"NB_ORDERS_ts", "=Sales!$A$1:$C$4"}, {"ExArea_ORDERS_1", "=Sales!$D$2:$D$4"},
            {"LC_STOCK_ts_A", "=Stock!$A$2:$A$5"}, {"LC_STOCK_ts_B", "=Stock!$B$2:$B$5"}, {"LC_STOCK_ts_C", "=Stock!$C$2:$C$5"},
            {"NB_STOCK_ts", "=Stock!$A$2:$B$5"}}, New SortedDictionary(Of String, String)(names))
        ' The view's missing column (Quantity) was inserted before the Price column.
        Assert.Equal({"Item", "", "Price"}, {book.Worksheets("Stock").Range("A1").Text, book.Worksheets("Stock").Range("B1").Text, book.Worksheets("Stock").Range("C1").Text})
        Assert.Matches("^=SUM\(LC_ORDERS_\d{6}_C\)$", book.Worksheets("Sales").Range("C5").Formula)

        Dim ns As XNamespace = "urn:viewpoint-refresh"
        Dim views = book.CustomXMLParts.SelectByNamespace("urn:viewpoint-refresh").Cast(Of Microsoft.Office.Core.CustomXMLPart).Select(Function(p) XDocument.Parse(p.XML).Root.Element(ns + "object")).ToList()
        Dim fields = Function(view As XElement) String.Join("|", {"migration", "system", "library", "view", "viewDesc", "headers", "numOfRows", "numOfColumns", "totalNoColinRange", "nameBox_Ref", "sheetName", "extendableAreaRange", "extendableAreaCount", "viewLoadSeq", "columnsSelected", "colSelected_Count"}.Select(Function(e) CStr(view.Element(ns + e))))
        Assert.Equal({"|ARCHIVE|VIEWS|ORDERS|Open orders|True|3|3|3|=Sales!$A$1:$C$4|Sales|=Sales!$D$2:$D$4|1|1||3",
                      "|ARCHIVE|VIEWS|STOCK|Stock items|False|4|3|2|=Stock!$A$2:$B$5|Stock||0|2||2"}, views.Select(fields))
        Assert.Matches("^LC_ORDERS_(\d{6})_A@=Sales!\$A\$2:\$A\$4/LC_ORDERS_\1_B@=Sales!\$B\$2:\$B\$4/LC_ORDERS_\1_C@=Sales!\$C\$2:\$C\$4/$", CStr(views(0).Element(ns + "colRefRange")))
        Assert.Matches("^NB_ORDERS_\d{6}$", CStr(views(0).Element(ns + "cellRefNameBox")))
        app.Quit()
    End Sub

    ' The stock sheet's name holds B, the letter of the column that moves right for the view's missing Quantity.
    <Fact>
    Public Sub MovedColumnKeepsItsSheetName()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim file As String = ShowCaseWorkbook("Bins")
        For Each query In {"Orders.dbq", "Stock.dbq"}
            Using key = Registry.CurrentUser.CreateSubKey(BreadCrumbs & query)
                key.SetValue("HostName", "ARCHIVE")
            End Using
        Next
        Try
            Migrate(file, Sub(click) click())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(BreadCrumbs.TrimEnd("\"c))
        End Try

        Dim app As New Excel.ApplicationClass
        Dim book = app.Workbooks.Open(file)
        Assert.Equal("=Bins!$C$2:$C$5", CStr(book.Names.Cast(Of Excel.Name).Single(Function(n) n.Name Like "LC_STOCK_*_C").RefersTo))
        app.Quit()
    End Sub

    ' With no earlier migration the query's view is looked for on LOCALHOST, where the user has signed on (VPUSER) and
    ' whose host refuses the product authorization; the code then abandons the run: the original workbook stays as it
    ' was and its SAVE_ copy is removed.
    <Fact>
    Public Sub RefusedMigrationLeavesTheOriginalWorkbookAsItWas()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim system As New cwbx.AS400SystemClass()
        system.Define("LOCALHOST")
        system.UserID = "VPUSER"
        system.Password = "VPPASS"
        system.Connect(cwbx.cwbcoServiceEnum.cwbcoServiceDataQueues)
        Dim file As String = ShowCaseWorkbook()
        Dim original As Byte() = IO.File.ReadAllBytes(file)
        Migrate(file, Sub(click) click())

        Assert.Equal(original, IO.File.ReadAllBytes(file))
        Assert.False(IO.File.Exists(Path.Combine(folder, "SAVE_Book.xlsm")))
    End Sub
End Class
