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
End Class
