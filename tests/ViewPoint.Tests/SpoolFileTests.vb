Imports Microsoft.Win32
Imports SEQUEL.Data

' The report window (frmSplFile) over a spooled file as the host hands it out: lines and page ends, a batch of
' pages at a time.
Public Class SpoolFileTests
    Private Const Inside As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ' Paged past the first batch, then a font chosen: the preview is laid out again with every page retrieved.
    <Fact>
    Public Sub FontChange_AfterPagingPastTheFirstBatch_KeepsEveryPage()
        Dim records As New Queue(Of Object)({"page 1", RequestReturnCodes.EndOfPage, "page 2", RequestReturnCodes.EndOfPage, "page 3", RequestReturnCodes.EndOfFile})
        Using report As New frmSplFile(), closer As New Windows.Forms.Timer With {.Interval = 100}
            report.tmpViewObj = HostAnswers.Wrap(New SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
                {"GetRecord", Function(a) records.Dequeue()},
                {"get_ReportPageCount", Function(a) 3S},
                {"get_ReportFormOverflow", Function(a) 60S},
                {"get_SEQUELconnection", Function(a) New SEQUELconnection()}})
            ' One page a batch.
            GetType(frmSplFile).GetField("maxPages", Inside).SetValue(report, CShort(1))
            report.DisplaySpoolFile("", False, frmSplFile.enumSpoolType.sqlReport)
            GetType(frmSplFile).GetMethod("PageNext", Inside).Invoke(report, Nothing)
            Assert.Equal(2, report.vspSpool.PageCount)

            ' The font dialog is closed as it opens.
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "Font").ToList().ForEach(Sub(box) box.Close())
            closer.Start()
            GetType(frmSplFile).GetMethod("FontChange", Inside).Invoke(report, Nothing)

            Assert.Equal(2, report.vspSpool.PageCount)
        End Using
    End Sub

    ' Saved as RTF after a second batch: the page end between the batches is kept as a page break.
    <Fact>
    Public Sub SaveAsRtf_AfterASecondBatch_BreaksThePageBetweenThem()
        Dim records As New Queue(Of Object)({"page 1", RequestReturnCodes.EndOfPage, "page 2", RequestReturnCodes.EndOfFile})
        Dim saved As String = Path.GetTempFileName()
        Try
            Using report As New frmSplFile()
                report.tmpViewObj = HostAnswers.Wrap(New SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
                    {"GetRecord", Function(a) records.Dequeue()},
                    {"get_ReportPageCount", Function(a) 2S},
                    {"get_ReportFormOverflow", Function(a) 60S},
                    {"get_SEQUELconnection", Function(a) New SEQUELconnection()}})
                GetType(frmSplFile).GetField("maxPages", Inside).SetValue(report, CShort(1))
                report.DisplaySpoolFile("", False, frmSplFile.enumSpoolType.sqlReport)
                GetType(frmSplFile).GetMethod("PageNext", Inside).Invoke(report, Nothing)

                GetType(frmSplFile).GetMethod("SavePreview", Inside).Invoke(report, {saved, "rtf"})
            End Using
            Assert.Matches("page 1\\par\r?\n\\page page 2\\par", File.ReadAllText(saved))
        Finally
            File.Delete(saved)
        End Try
    End Sub

    ' First display with no zoom saved: whole page, and e-mail stays off when the connection forbids it.
    <Fact>
    Public Sub FirstDisplayWithNoSavedZoom_SetsUpTheZoomMenuAndTheEmailPermission()
        Dim general As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\SEQUEL ViewPoint\General")
        Dim saved = {"ReportZoom", "ReportZoomMode"}.ToDictionary(Function(name) name, Function(name) general.GetValue(name))
        Try
            For Each name In saved.Keys
                general.DeleteValue(name, False)
            Next
            Using report As New frmSplFile()
                report.tmpViewObj = HostAnswers.Wrap(New SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
                    {"get_SEQUELconnection", Function(a) New SEQUELconnection()}})
                Dim menu = Function(name As String) CType(GetType(frmSplFile).GetProperty(name, Inside).GetValue(report), ToolStripMenuItem)
                menu("mnuEmail").Enabled = True
                GetType(frmSplFile).GetMethod("FormActivate", Inside).Invoke(report, Nothing)
                Assert.True(menu("miWholePage").Checked)
                Assert.False(menu("mnuEmail").Enabled)
            End Using
        Finally
            For Each pair In saved.Where(Function(p) p.Value IsNot Nothing)
                general.SetValue(pair.Key, pair.Value)
            Next
        End Try
    End Sub
End Class
