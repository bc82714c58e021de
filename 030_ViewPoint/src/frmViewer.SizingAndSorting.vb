' Sizes and lays out the viewer's two grids and keeps its sort state in step with the grid
' columns. grdView holds the result rows, with headings in row 0 and a narrow column 0. grdRow
' shows one record turned on its side: column k of grdView maps to row k-1 of grdRow, and grdRow's
' column 0 is sized to the headings. SizeGridColumns lays the grids out for the screen, records
' wrap attributes in msColAttr and styles hyperlink rows, then sizes and shows the form;
' ShowCurrentSingleRecord later reads msColAttr. The sort routines read msSortKey and miSortDir
' from the columns' sort orders, clear them, or set them from a saved string.
Option Strict Off
Option Explicit On

Imports MidaVan
Imports SEQUEL.Data.DrillDown

Partial Public Class frmViewer
  Inherits System.Windows.Forms.Form
  Implements IRegroupGrid
  Implements IFrmViewer
  Implements IGraphDataSource

  '  2 = Column Wrap (WRAP)


  'For Graphing

  Private ee As Short

  ''' <summary>
  ''' Copies the record at mlCurRow into column 1 of grdRow and updates the previous and next
  ''' buttons.
  ''' </summary>
  Private Sub ShowCurrentSingleRecord()
    Dim i As Short
    Dim useRow As Short
    Dim lNeedsResize As Boolean
    Dim ldispValue As String = ""

    useRow = mlCurRow
    ' Skips forward past non-data rows to the first data row. The loop has no upper bound, so a
    ' data row must exist at or after mlCurRow.
    While grdView.Rows.At(useRow).Type <> sgRowType.sgRowData
      useRow = useRow + 1
    End While

    For i = 1 To grdView.ColCount - 1
      ' A DBNull value shows as empty text; any other value uses the cell's formatted Text, not
      ' its raw Value.
      If IsDBNull(grdView.CellAt(useRow, i).Value) Then
        ldispValue = ""
      Else
        ldispValue = grdView.CellAt(useRow, i).Text
      End If
      grdRow.CellAt(i - 1, 1).Value = ldispValue
      ' Hyperlink columns keep their link data in Tag, so it is copied to the single-record cell
      ' as well.
      If msColAttr(i, 1) = "HYPER" Then
        grdRow.CellAt(i - 1, 1).Tag = grdView.CellAt(useRow, i).Tag
      End If

      ' One column marked WRAP, or one value holding a line feed, is enough to need a resize; the
      ' vbLf test already catches vbCrLf.
      If msColAttr(i, 2) = "WRAP" Then
        lNeedsResize = True
      Else
        If ((InStr(grdRow.CellAt(i - 1, 1).Value, vbLf) > 0) Or (InStr(grdRow.CellAt(i - 1, 1).Value, vbCrLf) > 0)) Then
          lNeedsResize = True
        End If
      End If
    Next i

    ' Row 1 is the first row below the heading row, so there is no previous record.
    If mlCurRow = 1 Then
      tsbPrevRec.Enabled = False
    Else
      tsbPrevRec.Enabled = True
    End If

    ' At the last loaded row, more records are fetched if not all have been retrieved, and the
    ' next button keeps its state. It is disabled only once everything is retrieved.
    If mlCurRow = grdView.RowCount - 1 Then
      If Not AllRecordsRetrieved Then ' keep getting records until no more
        Dim bIsClose As Boolean = False
        Dim bWasCancelled As Boolean = False
        GetRecords(bIsClose, bWasCancelled, False)
      Else
        tsbNextRec.Enabled = False
      End If
    Else
      tsbNextRec.Enabled = True
    End If

    ' Only wrapped or multi-line values change row heights, so grdRow's rows and size are
    ' recomputed only in that case.
    If lNeedsResize Then
      AutoSizeGrdRowRows()
      calcOptimalGridSize(grdRow, grdRow.RowCount - 1)
    End If
  End Sub

  ''' <summary>
  ''' Pads each heading caption with leading carriage returns to at least three lines. A one-line
  ''' caption splits to UBound 0 and gets two vbCr; a two-line caption gets one. Short headings
  ''' therefore sit at the bottom of the heading row.
  ''' </summary>
  Private Sub SizeColumnHeadings()
    Dim tstr As String = ""
    Dim k As Short
    Dim colLabel As String

    DebugPrint("frmViewer_SizeColumnHeadings")

    ' Column 0 is kept narrow: one and a half widths of a period in the form's font.
    grdView.Columns.At(0).Width = TextWidthGDI(Me, ".") * 1.5
    txtResult.Font = cvtFont(grdView.Styles("Heading").Font)
    With grdView
      For k = 1 To .ColCount - 1
        .CellAt(0, k).Style.Format = "General"
        colLabel = .CellAt(0, k).Text
        Dim colarray() As String = Split(colLabel, vbCr)
        If UBound(colarray) < 2 Then
          tstr = New String(vbCr, (2 - UBound(colarray))) & .CellAt(0, k).Text

          .Columns.At(k).Caption = tstr
        End If
      Next k

      ' Heading resizing is turned back on once the captions have changed, and ResizeRows then
      ' recomputes the row heights.
      .AutoResizeHeadings = True

      ResizeRows()
    End With
  End Sub

  ''' <summary>
  ''' Autosizes the columns but never lets one shrink: widths saved before the autosize are restored
  ''' wherever they were larger. Nothing happens when mbFullXMLLoaded is set.
  ''' </summary>
  Private Sub UpdateColumnSizes()
    Dim tmpWidths() As Double
    Dim i As Integer
    If mbFullXMLLoaded = False Then
      ' The array is indexed by column number; index 0 stays unused.
      ReDim tmpWidths(grdView.ColCount)
      For i = 1 To grdView.ColCount - 1
        tmpWidths(i) = grdView.Columns.At(i).Width
      Next
      grdView.AutoSizeColumns(1, grdView.ColCount)
      For i = 1 To grdView.ColCount - 1
        If tmpWidths(i) > grdView.Columns.At(i).Width Then
          grdView.Columns(i).Width = CSng(tmpWidths(i))
        End If
      Next
    End If
  End Sub
  ''' <summary>
  ''' Lays the grids out for the screen. It returns at once while refreshingDataFlag is set. With
  ''' data rows and a visible data view, it clamps column widths, autosizes them, sizes grdRow from
  ''' the widest column and the widest heading, gives the grdRow rows a common minimum height, sizes
  ''' the form and then shows it.
  ''' </summary>
  Private Sub SizeGridColumns()
    If refreshingDataFlag = True Then Exit Sub

    Dim k As Short
    Dim tCol As String = ""
    Dim colNum As Single
    Dim cellW As Single
    Dim headW As Single
    Dim rowH As Short
    Dim tstr As String = ""
    Dim lPrintAdj As String = "."
    Dim adjWidth As Single
    Dim headWidth As Single

    ' A RowCount above 1 means at least one row beyond the heading row. Without one, or with the
    ' data view hidden, the method only re-enables heading resizing and shows the form.
    If grdView.RowCount > 1 Then

      If Not HideDataView Then

        Try
          ' If the key is missing, OpenSubKey returns Nothing and the call on it throws. The
          ' exception is swallowed, so the default "." stays.
          Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
              "SOFTWARE\SEQUEL ViewPoint\General", False)
            lPrintAdj = CType(regKey.GetValue( _
                "ViewResultsPrintAdj"), String)
          End Using
        Catch ex As Exception
        End Try

        txtResult.Font = cvtFont(grdView.Styles("Normal").Font)
        ' adjWidth is both the padding and the minimum column width; the width of 64 "w"
        ' characters is the maximum width a column may autosize to.
        adjWidth = TextWidthGDI(txtResult, lPrintAdj)
        headWidth = TextWidthGDI(txtResult, New String("w", 64))
        grdView.Columns.At(0).Width = TextWidthGDI(Me, ".") * 1.5
        grdView.ColWidthMin = adjWidth
        grdView.ColWidthMax = headWidth
        ' Both grids get a large fixed size before autosizing. The form's size is applied later
        ' from grdViewWidth and grdViewHeight.
        grdView.Width = 13333
        grdView.Height = 6667
        grdRow.Width = 13333
        grdRow.Height = 6667
        grdView.AutoResizeHeadings = False

        ' Under the XML layout, only columns flagged GridAutoSizeCol are autosized and have their
        ' headings widened. The same k indexes both the layout's columns and the grid's.
        If mbFullXMLLoaded = True Then
          With tmpViewObj.SEQUELcolumns
            For k = 1 To .Count
              If .Item(k).GridAutoSizeCol = True Then
                grdView.Columns.Item(k).AutoSize()
                SizeGridHeadings(k)
              End If
            Next
          End With
        Else
          Try
            grdView.AutoSizeColumns(1, grdView.ColCount)
          Catch
          End Try
        End If


        Try
          'Get width of widest column
          For k = 1 To grdView.ColCount - 1
            ' cellW becomes the widest grdView column plus adjWidth. It sets grdRow's value
            ' column, which gets adjWidth added once more.
            colNum = grdView.CellAt(0, k).Width
            If colNum > cellW Then
              cellW = colNum
            End If
          Next
          cellW = cellW + adjWidth
          If mbFullXMLLoaded = False Then SizeGridHeadings()

          For k = 1 To grdView.ColCount - 1
            ' A column marked wrapping is recorded as WRAP in msColAttr; the mark is set here but
            ' never cleared.
            If mbFullXMLLoaded = False Then
              grdView.Columns.Item(k).Style.WordWrap = SetWordWrap(k)
            End If

            If grdView.Columns.Item(k).Style.WordWrap = True Then
              msColAttr(k, 2) = "WRAP"
            End If

            ' headW is the widest heading text, with line breaks turned into spaces. It sets the
            ' width of grdRow's label column.
            tCol = Replace(grdView.CellAt(0, k).Text, vbCrLf, " ")
            If tCol = vbNullString Then tCol = ""
            colNum = TextWidthGDI(txtResult, tCol)
            If colNum > headW Then
              headW = colNum
            End If

            ' Hyperlink columns show in grdRow, at row k-1, as blue underlined text with a hand
            ' pointer.
            If msColAttr(k, 1) = "HYPER" Then
              With grdRow.CellAt(k - 1, 1)
                .Style.ForeColor = UpgradeSupport.ColorToUInt(Color.Blue)
                .Style.Font.Underline = True
                .Style.MousePointer = sgMousePointer.sgMousePointerHandPoint
              End With
            End If
          Next k

          grdRow.Columns.At(0).Width = headW + adjWidth
          grdRow.Columns.At(1).Width = cellW + adjWidth
          grdRow.Columns.At(1).Style.WordWrap = True

          ' From here lPrintAdj holds a step label, so the catch block can log which step failed.
          lPrintAdj = "grdView.AutoSizeRows..."
          grdView.AutoSizeRows(1, RecordCnt)
          lPrintAdj = "grdRow.AutoSizeGrdRowRows..."
          AutoSizeGrdRowRows()

          'Set Min Row Height to height of a name w/descender (like "W.")
          txtResult.Font = cvtFont(grdView.Styles("Normal").Font)
          ' rowH starts at the height of "W." and is raised to the tallest grdRow row.
          rowH = TextHeightGDI(txtResult, "W.")

          'Set heading and row heights to same if possible
          For k = 0 To grdRow.RowCount - 1
            If grdRow.Rows.At(k).Height > rowH Then
              rowH = grdRow.Rows.At(k).Height
            End If
          Next k

          ' Fallbacks keep a usable minimum. A height under 6 takes the first data row's height,
          ' and one still under 13 becomes 17: a measured 4 with a data row of 10 ends as 17.
          If rowH < 6 Then
            rowH = grdView.Rows(1).Height
          End If
          If rowH < 13 Then
            rowH = 17
          End If

          ' Rows are only raised, never lowered, so every grdRow row ends at least rowH tall.
          For k = 0 To grdRow.RowCount - 1
            If grdRow.Rows.At(k).Height < rowH Then
              grdRow.Rows.At(k).Height = rowH
            End If
          Next k
          lPrintAdj = "calcOptimalGridSize grdView..."
          calcOptimalGridSize(grdView, grdView.DataRowCount)

          lPrintAdj = "calcOptimalGridSize grdRow..."
          calcOptimalGridSize(grdRow, grdRow.RowCount - 1)
          ' The print and graph paths skip the window-state change, WindowLoad and showing the
          ' form, though the form is still resized.
          If PrintThisView = False And PrintVPTobjects = False And GraphColumn = 0 Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
          End If
          Me.Width = CInt(grdViewWidth)
          Me.Height = CInt(grdViewHeight)
          If PrintThisView = False And PrintVPTobjects = False And GraphColumn = 0 Then
            If Len(galrinorFileName) > 0 Then
              WindowLoad()
            End If
          End If

          ' The width limits are reset to 0 once sizing is done, so they apply only to this pass.
          grdView.ColWidthMin = 0
          grdView.ColWidthMax = 0
          grdRow.Visible = False
          grdView.Visible = True

          If PrintThisView = False And PrintVPTobjects = False And GraphColumn = 0 Then
            Me.Visible = True
            ' Turning TopMost on and then off raises the form above other windows without leaving
            ' it always on top.
            Me.TopMost = True
            Me.TopMost = False
          End If
          grdView.AutoResizeHeadings = True

        Catch ex As Exception
          DebugPrint("frmViewer_SizeGridColumns Error: " & lPrintAdj & vbCrLf & ex.ToString)
        End Try
        Exit Sub
      End If
    End If

    grdView.AutoResizeHeadings = True
    If PrintThisView = False And PrintVPTobjects = False And GraphColumn = 0 Then
      Me.Visible = True
      Me.TopMost = True
      Me.TopMost = False

      Me.BringToFront()
    End If
  End Sub

  ''' <summary>
  ''' Lays the grids out for printing, without sizing or showing the form. adjHeight, the height of
  ''' "W.", is both the minimum column width and the padding; adjWidth, 64 "w" characters, is the
  ''' maximum width.
  ''' </summary>
  Private Sub SizeGridColumnsForPrinting()
    Dim tCol As String = ""
    Dim colNum As Single
    Dim cellW As Single
    Dim headW As Single
    Dim rowH As Short
    Dim k As Short

    On Error GoTo errHand
    txtResult.Font = cvtFont(grdView.Styles("Heading").Font)
    Dim adjHeight = TextHeightGDI(txtResult, "W.")
    Dim adjWidth = TextWidthGDI(txtResult, New String("w", 64))
    grdView.Columns.At(0).Width = TextWidthGDI(Me, ".") * 1.5
    grdView.ColWidthMin = adjHeight
    grdView.ColWidthMax = adjWidth
    grdView.Width = 13333
    grdView.Height = 6667
    grdRow.Width = 13333
    grdRow.Height = 6667
    grdView.AutoResizeHeadings = False
    If mbFullXMLLoaded = False Then
      grdView.AutoSizeColumns(1, grdView.ColCount)
    End If

    For k = 1 To grdView.ColCount - 1
      colNum = grdView.CellAt(0, k).Width
      If colNum > cellW Then
        cellW = colNum
      End If
    Next
    cellW = cellW + adjHeight

    ' Columns are autosized twice: first with heading resizing off, to measure cellW, then with it
    ' on, before each column is padded by adjHeight.
    grdView.AutoResizeHeadings = True
    If mbFullXMLLoaded = False Then
      grdView.AutoSizeColumns(1, grdView.ColCount)
    End If

    For k = 1 To grdView.ColCount - 1
      If mbFullXMLLoaded = False Then
        grdView.Columns(k).Width = grdView.Columns(k).Width + adjHeight
        grdView.Columns(k).Style.WordWrap = SetWordWrap(k)
      End If

      tCol = Replace(grdView.CellAt(0, k).Text, vbCrLf, " ")
      If tCol = vbNullString Then tCol = ""
      colNum = TextWidthGDI(txtResult, tCol)
      If colNum > headW Then
        headW = colNum
      End If
    Next k

    grdRow.Columns.At(0).Width = headW + adjHeight
    grdRow.Columns.At(1).Width = cellW + adjHeight
    grdRow.Columns.At(1).Style.WordWrap = True

    AutoSizeGrdRowRows()

    'Set Min Row Height to height of a name w/descender (like "W.")
    Dim lineHeight As Short
    For k = 0 To grdRow.RowCount - 1
      If grdRow.Rows.At(k).Height > lineHeight Then
        lineHeight = grdRow.Rows.At(k).Height
      End If
    Next k

    ' These thresholds are larger than those in SizeGridColumns. A height under 100 takes the
    ' first data row's height, and one still under 200 becomes 255.
    If lineHeight < 100 Then
      lineHeight = grdView.Rows.At(1).Height
    End If
    If lineHeight < 200 Then
      lineHeight = 255
    End If

    For k = 0 To grdRow.RowCount - 1
      ' A row exactly one unit shorter than lineHeight is left as it is.
      If grdRow.Rows.At(k).Height < lineHeight - 1 Then
        grdRow.Rows.At(k).Height = lineHeight
      End If
    Next k
    grdView.ColWidthMin = 0
    grdView.ColWidthMax = 0
    Exit Sub
' Any error jumps here and is only logged; the steps after the failing line, including resetting
' the width limits, are skipped.
errHand:
    DebugPrint("frmViewer_SizeGridColumnsForPrinting error: " & Err.Number.ToString & " " & Err.Description)

  End Sub

  ''' <summary>
  ''' Widens heading columns so every caption line fits in the heading font, and never narrows one.
  ''' With col = -1 every data column is processed; otherwise only that one is. Each line is
  ''' measured with a "W" appended as padding, and an empty caption needs one "W". On Error Resume
  ''' Next skips any failing line.
  ''' </summary>
  Private Sub SizeGridHeadings(Optional ByVal col As Integer = -1)
    Dim dispVal As String = ""
    Dim k As Integer
    Dim i As Integer
    Dim arr As String()
    Dim m As Integer
    Dim w As Integer

    On Error Resume Next
    txtResult.Font = cvtFont(grdView.Styles("Heading").Font)
    With grdView
      For k = 1 To .ColCount - 1
        If col = -1 Or k = col Then
          .CellAt(0, k).Style.Format = "General"
          m = 0
          If Len(grdView.Columns(k).Caption) = 0 Then
            i = TextWidthGDI(txtResult, "W")
            If i > m Then m = i
          Else
            ' For example, the caption "Order" & vbCr & "Total" measures "OrderW" and "TotalW",
            ' and the larger becomes the minimum width.
            arr = Split(.Columns(k).Caption, vbCr)
            For i = 0 To UBound(arr)
              dispVal = Trim(arr(i)) & "W"
              w = TextWidthGDI(txtResult, dispVal)
              If w > m Then m = w
            Next i
          End If
          If m > .Columns(k).Width Then
            .Columns(k).Width = m
          End If
        End If
      Next
    End With
  End Sub

  ''' <summary>
  ''' Sets the heading row's height and caches it in ee. After the first successful call, later
  ''' calls reuse that value without measuring again. The first time, the row is autosized and, if
  ''' shorter, raised to 1.1 times the height of three text lines; a taller row keeps its own
  ''' height, and that height is cached.
  ''' </summary>
  Private Sub SizeHeadingRow()
    Dim k As Integer
    Try
      With grdView
        For k = 1 To .ColCount - 1
          .CellAt(0, k).Style.Format = "General"
        Next
      End With
    Catch ex As Exception
      DebugPrint("frmViewier_SizeHeadingRow error1: " & ex.ToString)
    End Try


    If ee > 0 Then
      grdView.Rows.At(0).Height = ee
    Else

      Try
        txtResult.Font = cvtFont(grdView.Styles("Heading").Font)
        grdView.Rows(0).AutoSize()
        ' Three stacked lines match the three-line captions that SizeColumnHeadings produces. The
        ' product is stored in a Short, so it is rounded.
        ee = TextHeightGDI(txtResult, "A" & vbCr & "y" & vbCr & "E") * 1.1

        If grdView.Rows(0).Height < ee Then
          DebugPrint("frmViewer_SizeHeadingRow from " & grdView.Rows(0).Height & " to " & CInt(ee))
          grdView.Rows(0).Height = ee
        Else
          ee = grdView.Rows(0).Height
        End If
      Catch ex As Exception
        DebugPrint("frmViewer_SizeHeadingRow error2: " & ex.ToString)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Clears the sort order on every sorted column except those that serve as a group's grouping
  ''' column; those keep their sort. msSortKey is cleared regardless. Redrawing is held off during
  ''' the loop and forced afterwards.
  ''' </summary>
  Private Sub SortClear()
    Dim col As SGColumn
    Dim grp As SGGroup

    msSortKey = Nothing

    Dim lFound As Boolean

    With grdView
      .RedrawEnabled = False
      For Each col In .Columns
        If col.SortOrder <> sgSortOrder.sgSortNone Then

          For Each grp In .Groups
            If grp.GroupingColumn = col.DBField Then
              lFound = True
              Exit For
            End If
          Next

          If lFound = False Then
            col.SortOrder = sgSortOrder.sgSortNone
          Else
            ' lFound is reset after a grouped column, so the search for the next column starts
            ' fresh.
            lFound = False
            Debug.Print("SortClear found grouped sorted column: " & col.DBField)
          End If


        End If
      Next
      .RedrawEnabled = True
      .Redraw()
    End With

  End Sub

  ''' <summary>
  ''' A saved layout can carry a sorted column. Its key and direction become the view's sort, so the
  ''' rows are sorted that way once they are all retrieved.
  ''' </summary>
  Private Sub SortChecker()
    ' Only the first sorted column, in column order, is taken. If no column is sorted, msSortKey
    ' and miSortDir keep their earlier values.
    For Each col As SGColumn In grdView.Columns
      If col.SortOrder <> sgSortOrder.sgSortNone Then
        msSortKey = col.Key
        miSortDir = col.SortOrder
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Parses a sort string of the form order|index.. where the text before "|" is the sort order and
  ''' the number before ".." is a column index. Adding one gives the grid column, so "1|2.." gives
  ''' order 1 on column 3. An empty string clears mvarSorting and returns.
  ''' </summary>
  Private Sub SortSetFromString(ByVal Sorting As String)
    Dim i As Integer
    Dim strSort As String
    Dim picSortOrder As Short

    If Sorting = "" Then
      mvarSorting = ""
      Exit Sub
    End If

    ' The string must contain "|": without it, i is -1 and Strings.Left raises an error. The same
    ' holds for ".." further on.
    i = InStr(1, Sorting, "|") - 1
    strSort = Strings.Left(Sorting, i)
    picSortOrder = CShort(strSort)
    Sorting = Mid$(Sorting, i + 2) 'get rid of first one
    i = InStr(1, Sorting, "..") - 1
    miCurCol = CShort(Val(Strings.Left(Sorting, i)) + 1)
    ' SortSet runs only when something comes before ".."; msSortKey and miSortDir are set either
    ' way, from msColKey, which may remain from an earlier call. For "1|.." i is 0, Val gives 0
    ' and miCurCol becomes 1, but no sort is applied.
    If i > 0 Then
      msColKey = grdView.Columns.At(miCurCol).Key
      SortSet(picSortOrder, True)
    End If
    msSortKey = msColKey
    miSortDir = picSortOrder
  End Sub
End Class
