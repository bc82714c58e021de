Imports AxMidaVan
Imports MidaVan
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports System.IO

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements IRegroupGrid
    Implements IFrmViewer
    Implements IGraphDataSource

    ' The grid's footer text sources: none, or the footer formula.
    Private Const idxGroupFooterBlank As Integer = 0
    Private Const idxGroupFooterFormula As Integer = 1

    '*****************************************************************
    'Purpose : Calculate the optimal size for the form.
    '
    '
    'Inputs  : grd - the grid control passed byRef.
    'Returns : none
    '*****************************************************************

    '*******************************************
    '*******************************************

    ''' <summary>
    ''' Attribute slots: 0 "CAR" right-aligns, 1 "HYPER" styles the column as a link, 2 "WRAP" wraps
    ''' text, 3 holds a format applied when not empty. Nothing is applied when bApply is False.
    ''' </summary>
    Public Sub ApplyColAttributes(ByVal iCol As Short, Optional ByVal bApply As Boolean = True) Implements IFrmViewer.ApplyColAttributes

        Dim tmpCol As SGColumn
        ' A failing step, such as an iCol beyond msColAttr or the grid's columns, is skipped and
        ' the remaining steps still run.
        On Error Resume Next

        tmpCol = grdView.Columns.At(iCol)
        If bApply Then
            If msColAttr(iCol, 0) = "CAR" Then
                tmpCol.Style.TextAlignment = sgAlignment.sgRight
            End If

            If msColAttr(iCol, 1) = "HYPER" Then
                tmpCol.Style.ForeColor = UpgradeSupport.ColorToUInt(Color.Blue)
                tmpCol.Style.Font.Underline = True
                tmpCol.Style.MousePointer = sgMousePointer.sgMousePointerQuestion
            End If

            If msColAttr(iCol, 2) = "WRAP" Then
                tmpCol.Style.WordWrap = True
            End If

            If Len(msColAttr(iCol, 3)) > 0 Then
                tmpCol.Style.Format = msColAttr(iCol, 3)
            End If
        End If
        tmpCol = Nothing

    End Sub

    Public Sub ApplyGroupTotal() Implements IFrmViewer.ApplyGroupTotal

        Dim rwCnt As Integer
        Dim iGrp As Short, sTotal As String = ""
        ' Comparing a String with Nothing treats Nothing as "". An empty column label therefore
        ' removes all group totals.
        With grdView
            '-- Add the calculation...
            If Me.lblGrpCol.Text <> Nothing Then
                If .Groups.Count > 0 Then
                    For iGrp = 1 To .Groups.Count
                        ' Calculations are cleared first so each group holds exactly one, which
                        ' the footer reads as GroupCalc(1).
                        .Groups.Item(iGrp).Calculations.RemoveAll()
                        .Groups.Item(iGrp).Calculations.Add(CShort(Me.lblGrpCalc.Tag), Me.lblGrpCol.Text, _
                                System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)

                        Call modViewPoint.DebugPrint("frmViewer_ApplyGroupTotal: " + Me.lblGrpCalc.Text + " " + Me.lblGrpCol.Text)

                        ' Example: text "Total" and format tag "#,##0.00" give " 'Total ' &
                        ' Format(GroupCalc(1),'#,##0.00')". Both values sit inside single quotes.
                        sTotal = " '" + Me.lblGrpText.Text + " ' & " & "Format(GroupCalc(1),'" & Me.lblGrpCol.Tag & "')"

                        Call modViewPoint.DebugPrint("frmViewer_ApplyGroupTotal: group formula: " + sTotal)

                        .Groups.Item(iGrp).FooterFormula = sTotal
                        .Groups.Item(iGrp).FooterTextSource = idxGroupFooterFormula
                        .Groups.Item(iGrp).FooterVisible = True
                    Next
                    .RefreshGroups(sgExpand.sgExpandOpen)

                End If
            Else
                If .Groups.Count > 0 Then
                    For iGrp = 1 To .Groups.Count
                        .Groups.Item(iGrp).Calculations.RemoveAll()
                        .Groups.Item(iGrp).FooterFormula = ""
                        .Groups.Item(iGrp).FooterTextSource = idxGroupFooterBlank
                        .Groups.Item(iGrp).FooterVisible = False
                    Next
                    .RefreshGroups(sgExpand.sgExpandOpen)
                End If
            End If

            ' After the refresh, group rows are made at least as tall as row 0.
            If .Groups.Count > 0 Then
                For rwCnt = 1 To .RowCount - 1
                    If .Rows(rwCnt).Type = sgRowType.sgGroupRow Then
                        If .Rows(rwCnt).Height < .Rows(0).Height Then
                            .Rows(rwCnt).Height = .Rows(0).Height
                        End If
                    End If
                Next
            End If

        End With
    End Sub

    Private Sub calcOptimalGridSize(ByRef grd As AxSGGrid, ByRef rowCnt As Integer)
        '*****************************************************************
        'Revisions:
        '   Added: ToolStrip,ToolStripDropDownButton.  These are button
        '   dropDowns that need size dimensions for the needed buttons.
        '   Bug correction. Now measures all the toolbar buttons, not just
        '   the first.
        '*****************************************************************
        '******************************************************************
        'These variables describe characteristics of the screen that we need
        'to accurately predict how big the grid has to be.  See the comments
        'with the setting of these variables a little further in this
        'subroutine....
        'NOTE: On my WinXP machines, the scroll bars are 17 pixels wide,
        '      and the grid automatically sets the DefaultGroupBoxHeight
        '      at 67 pixels (regardless of the font size of the grid itself.)
        Dim ScreenHeight As Single
        Dim ScreenWidth As Single
        Dim formTitleBarY As Single
        Dim formFrameWidth As Single
        Dim toolbarWidth As Single
        Dim scrollBarX As Short
        Dim DefaultGroupBoxHeight As Single
        Dim screenHeightAvailable As Single
        Dim actualColWidth As Single
        Dim actualGridHeight As Single
        Dim topRow As Short
        Dim gridWantedHeight As Single
        Dim wantedTop As Single
        Dim iRow As Short
        Dim tsb As ToolStripItem
        Dim RowTop As Integer
        Dim RowHeight As Integer

        'get some environmental measurements we need
        ScreenHeight = My.Computer.Screen.WorkingArea.Height * 0.67
        ' Both limits are about two thirds of the working area. A 1080-pixel-high area allows
        ' about 723 pixels.
        ScreenWidth = My.Computer.Screen.WorkingArea.Width * 0.67

        'get max width for toolstrip so we can compare it with the grid width.
        'all toolstripitems have bounds (left,top,right,bottom)
        For Each tsb In ToolStrip1.Items
            ' The options drop-down is left out of the width. 40 pixels are added past the
            ' rightmost other button.
            If Not tsb Is tsbOptionDrop Then
                If tsb.Bounds.Right > toolbarWidth Then toolbarWidth = tsb.Bounds.Right
            End If
        Next
        toolbarWidth += 40
        'find the height of the titlebar above the form and the width of the frame in pixels
        formTitleBarY = Me.Height - grdView.Height + SEQUEL.Data.modCommon.FrameYwidthPixels / 2
        formFrameWidth = Me.Width - grdView.Width + SEQUEL.Data.modCommon.FrameXwidthPixels 'the actual width of the frame is FrameXwidthPixels * 2
        'length of all the columns
        'NOTE: The top row on the grid may be a header row or a blank row
        actualColWidth = grd.Columns.Last.Right
        ' When the last column's right edge reads as -1, the column widths are summed instead.
        If actualColWidth = -1 Then
            '21 character columns default width is 103.  Resize was crashing when reading last column's .Right value.
            actualColWidth = 0 'sets to zero so we can run the summing algorithm
            Dim iCol = grd.Columns.Count
            For i As Integer = 0 To iCol - 1
                actualColWidth += grd.Columns(i).Width
            Next
        End If
        If actualColWidth = -1 Then 'RDL-19128
            actualColWidth = My.Computer.Screen.WorkingArea.Width
        End If
        ' Data wider than the cap is clipped to it and a horizontal scroll bar is assumed. Its
        ' height is reserved below.
        If actualColWidth > ScreenWidth Then
            scrollBarX = SEQUEL.Data.modCommon.ScrollBoxYPixels 'width/height of vertical/horizontal scroll bar (WinXP = 17 pixels)
            actualColWidth = ScreenWidth
        End If
        If actualColWidth < toolbarWidth Then actualColWidth = toolbarWidth
        'now find what the actual vertical height needs to be.
        'Note: If the screen/window resolution (as set in windows View Settings is 800 X 600,
        '      The scroll bar is smaller.  I have not been able to find the size of the scroll bar
        '      other than when it isVisible. when a Char. column width is 21, a vertical scroll bar
        '      shows up with all the data in the DEMOS\TESTING\buyer1 file being listed.  I don't know
        '      if it is possible to determine if a scroll bar is needed online.
        DefaultGroupBoxHeight = grd.DefaultRowHeight
        'next line -> if a scroll bar is needed, verticle height = verticle scroll bar width
        If scrollBarX Then gridWantedHeight = scrollBarX 'red herring alert....
        'now find the height of all the grid elements above the first row of actual data and
        'add it and the verticle scroll bar pixels into a temp value
        If grd.GroupByBoxVisible Then gridWantedHeight += DefaultGroupBoxHeight
        'The space available for the rows is ScreenHeight - (height of scrollbar + groupbox if visible
        screenHeightAvailable = ScreenHeight - gridWantedHeight
        'Next... walk down the rows until we fill up screenHeightAvailable
        'Note: col headers on row 1 may extend the height.
        'NOTE: Feb 99 div example has row 0 as one row high, so start looking at row 1
        'NOTE: The number of columns needs to be set before the number of rows so grid
        '      will know exactly how big the margins needs to be and how many pixels
        '      account for the presentation of the row information.  In testing on 15
        '      bills of lading it was noted that the grid would report an actual height
        '      of 2x the actual wantedHeight if you messed up the order and set rows before cols.
        If grd Is grdView Then
            ' For grdView, row 0 holds the headings, so row 1 gives the data row's top and height.
            ' Each row is counted one pixel taller.
            RowTop = grd.get_CellAt(1, 0).Top 'y coordinate
            RowHeight = grd.get_CellAt(1, 0).Height + 1 'Height in pixels of row 1
        Else
            RowTop = grd.get_CellAt(0, 0).Top 'y coordinate
            RowHeight = grd.get_CellAt(0, 0).Height + 1
        End If
        topRow = grd.FrozenRowCount
        ' Rows run from FrozenRowCount through rowCnt inclusive.
        For iRow = topRow To rowCnt
            'VB6.0 : correction: interate through all rows, not just into the rowcount (rwcnt-1)
            ' - see bottom rowcount which is defined as actualRowsDisplayed = intRowCount + grd1.FrozenRowCount
            If grd Is grdView Then
                ' Example: RowTop 20, RowHeight 18 and iRow 30 give 560.
                actualGridHeight = RowTop + (RowHeight * iRow) 'add up all the row pixels
            Else
                actualGridHeight = RowTop + (RowHeight * (iRow + 1))
            End If
            ' On overflow the height backs up to the previous row, and the frame is widened for
            ' the vertical scroll bar that will appear.
            If actualGridHeight > screenHeightAvailable Then
                actualGridHeight -= (RowHeight - 1) 'back up to the current row
                'VB6.0 correction btw vb6.0 & vb.net
                formFrameWidth += SEQUEL.Data.modCommon.ScrollBoxYPixels 'add width of vert. scroll bar
                formTitleBarY -= 1 'grid is Not dataActiveText and impacted by vert. scroll bar

                Exit For 'if scroll box shows up, no sense in calculating the correct width of the grid
            End If
        Next
        ' DefaultGroupBoxHeight here is the grid's default row height. It is added whether or not
        ' the group-by box is visible.
        wantedTop = DefaultGroupBoxHeight + actualGridHeight

        'make sure my wanted width is at least as big as the toolbar and not bigger than the maximum size
        If actualColWidth < toolbarWidth Then actualColWidth = toolbarWidth
        'store our findings in a safe place
        If grd Is grdView Then 'do not overwrite existing screen sizes (when called by ResizeGrid, lookup Grid name first)
            ' Sizes for grdView and for any other grid go to separate fields, so neither
            ' overwrites the other.
            grdViewHeight = formTitleBarY + wantedTop
            grdViewWidth = formFrameWidth + actualColWidth
            ' Each group adds 1.2 default row heights. For example, 3 groups at 20 pixels add 72.
            If grd.Groups.Count > 0 Then grdViewHeight = grdViewHeight + (DefaultGroupBoxHeight * 1.2 * grd.Groups.Count)
        Else
            grdRowHeight = formTitleBarY + wantedTop + 3
            grdRowWidth = formFrameWidth + actualColWidth
        End If
        grd.Tag = "" 'clear the recursive loop subroutine -> ouser cannot resize down
    End Sub

    Public Sub CheckLoadedGraphs() Implements IGraphDataSource.CheckLoadedGraphs
        ' The form closes itself once no graphs are counted.
        If Me.GraphCnt = 0 Then
            Me.Close()
        End If
    End Sub

    Private Function CleanCaption(ByVal sCap As String) As String
        Dim tmpCap As String = ""

        ' CR and LF each become a space, so vbCrLf leaves two spaces. The loop collapses every run
        ' of spaces to one, so "Order" & vbCrLf & "Date" becomes "Order Date".
        tmpCap = Trim(Replace(sCap, vbCr, " "))
        Dim postCap As String = Trim(Replace(tmpCap, vbLf, " "))

        Dim ipos As Short = InStr(postCap, "  ")
        While ipos > 0
            postCap = Replace(postCap, "  ", " ")
            ipos = InStr(postCap, "  ")
        End While

        Return postCap

    End Function

    'This function was created because IMPORT may change the column caption to prepend the word 'Hyperlink'
    '   so the column could become hyperlink. So if HYPERLINK is present in the caption, don't display it.
    Private Function CleanCaptionHyperlink(ByVal sCap As String) As String
        Dim tmpCap As String = ""

        ' Matching ignores case. 9 is the length of "HYPERLINK". Only the first occurrence is
        ' removed.
        Dim ipos As Short = InStr(1, UCase(sCap), "HYPERLINK", CompareMethod.Text)
        Dim sLen As Short = Len(sCap)

        If ipos = 0 Then
            Return sCap
        ElseIf ipos = 1 Then
            Return Microsoft.VisualBasic.Right(sCap, sLen - 9)
        ElseIf ipos = sLen - 8 Then
            tmpCap = Microsoft.VisualBasic.Left(sCap, sLen - 9)
            ' A line break left just before the word is moved to the front. "Amount" & vbCrLf &
            ' "HYPERLINK" becomes vbCrLf & "Amount", so the caption keeps its line count.
            If Microsoft.VisualBasic.Right(tmpCap, 2) = vbCrLf Then
                Return vbCrLf + Microsoft.VisualBasic.Left(tmpCap, Len(tmpCap) - 2)
            Else
                Return tmpCap
            End If
        Else
            ' In the middle, the word is cut out and both sides are joined, keeping their spaces.
            Return Microsoft.VisualBasic.Left(sCap, ipos - 1) & Mid(sCap, ipos + 9)
        End If

    End Function

    ''' <summary>
    ''' The toolbar drop-down, the menu and the row popup are cleared together so the three option
    ''' lists stay in step.
    ''' </summary>
    Public Sub ClearAdditionalOptions()
        tsbOptionDrop.DropDownItems.Clear()
        miAdditionalOptions.DropDownItems.Clear()
        Me.popupRow.Items.Clear()
    End Sub

    Private Sub CopyWithHeadings()
        Dim iRow As Integer
        Dim iCol As Short
        Dim startCol As Short, endCol As Short
        Dim sOutStr As String = ""
        Dim sTextLine As String = ""
        Dim startRow As Integer, endRow As Integer

        Try

            ' Only the first selection range is copied.
            If grdView.Selection.Ranges.Count > 0 Then
                With grdView.Selection.Ranges.Item(1)
                    startCol = .LeftCol
                    ' Column 0 is never copied. An edge of 0 or less, or a bottom row of -1, means
                    ' the selection runs to the grid's edge. Row 0 holds the headings and is read
                    ' separately.
                    If startCol <= 0 Then
                        startCol = 1
                    End If
                    endCol = .RightCol
                    If endCol <= 0 Then
                        endCol = grdView.ColCount - 1
                    End If
                    startRow = .TopRow
                    If startRow <= 0 Then
                        startRow = 1
                    End If
                    endRow = .BottomRow
                    If endRow = -1 Then
                        endRow = grdView.RowCount - 1
                    End If

                    For iCol = startCol To endCol
                        ' Headings pass through CleanCaption so multi-line captions stay on one
                        ' tab-separated line.
                        sTextLine = CleanCaption(grdView.get_CellAt(0, iCol).Text)
                        If iCol = startCol Then
                            sOutStr = sTextLine
                        Else
                            sOutStr = sOutStr & vbTab & sTextLine
                        End If
                    Next

                    For iRow = startRow To endRow
                        ' Group rows and other non-data rows are skipped, so totals are not
                        ' copied.
                        If grdView.Rows.At(iRow).Type = sgRowType.sgRowData Then
                            sOutStr = sOutStr & vbCrLf
                            sTextLine = Nothing
                            For iCol = startCol To endCol
                                sTextLine = sTextLine & grdView.get_CellAt(iRow, iCol).Text & vbTab
                            Next
                            ' Drops the trailing tab.
                            sTextLine = Microsoft.VisualBasic.Left(sTextLine, Len(sTextLine) - 1)
                            sOutStr = sOutStr & sTextLine
                        End If
                    Next

                    CopyToClip(sOutStr)
                End With
            End If

        Catch ex As Exception
            ' On error nothing is copied and the message is only logged.
            DebugPrint("frmViewer_CopyWithHeadings error: " + ex.Message.ToString())
        End Try

    End Sub

    Private Function CreateDateFormat() As String

        Dim sDateSep As String, strDateFormat As String
        Dim dtCode As String, yrCode As String, moCode As String, dayCode As String
        Dim Length As Short
        ' The Static locals keep their values between calls on this form, so the mask is built
        ' once from the connection and locale, and later calls return the cached mask even if
        ' those settings change.
        Static firstTimeThrough As Boolean
        Static lastDFA As String = ""
        Static lastDateFormMask As String = ""


        sDateSep = ""
        strDateFormat = ""
        yrCode = ""
        moCode = ""
        dayCode = ""

        ' tmpConnection must be set before the first call. The flag is set only after a mask has
        ' been built.
        If firstTimeThrough = False Then
            lastDFA = tmpConnection.JobDateFmtA
            sDateSep = tmpConnection.JobDateSepA

            ' Any separator other than these three special names is used as given.
            Select Case sDateSep

                Case "*JOB"
                    sDateSep = "/"
                Case "*BLANK"
                    sDateSep = " "
                Case "*NONE"
                    sDateSep = ""
            End Select

            '#  Get the user date format so that it can be applied to date type
            '#  sort columns. Do not parse the getUserDateFormat#the separator
            '#  character may be different in actual date values.


            dtCode = Space(80)
            ' Only the letters of the user's locale pattern are used, never its separator. A call
            ' that returns 0 leaves dtCode empty, which gives "yy", "m" and "d".
            Length = GetLocaleInfo(GetUserDefaultLCID, 31, dtCode, 80)
            dtCode = Microsoft.VisualBasic.Left(dtCode, Length)

            ' Text comparison makes these checks case-insensitive, so "yyyy" in the locale pattern
            ' also matches.
            If InStr(1, dtCode, "YYYY", CompareMethod.Text) > 0 Then
                yrCode = "yyyy"
            Else
                yrCode = "yy"
            End If

            ' Any month pattern of two or more letters gives a two-digit month. A named month is
            ' not kept.
            If InStr(1, dtCode, "MMMM", CompareMethod.Text) > 0 Or InStr(1, dtCode, "MMM", CompareMethod.Text) > 0 Or InStr(1, dtCode, "MM", CompareMethod.Text) > 0 Then
                moCode = "mm"
            Else
                moCode = "m"
            End If

            If InStr(1, dtCode, "DDDD", CompareMethod.Text) > 0 Or InStr(1, dtCode, "DDD", CompareMethod.Text) > 0 Or InStr(1, dtCode, "DD", CompareMethod.Text) > 0 Then
                dayCode = "dd"
            Else
                dayCode = "d"
            End If

            ' Example: *DMY with separator "." and locale pattern "dd/MM/yyyy" gives "dd.mm.yyyy".
            ' *USA, *ISO, *JIS and *EUR are fixed and ignore the separator.
            Select Case lastDFA

                Case "*MDY"
                    strDateFormat = moCode & sDateSep & dayCode & sDateSep & yrCode

                Case "*YMD"
                    strDateFormat = yrCode & sDateSep & moCode & sDateSep & dayCode

                Case "*DMY"
                    strDateFormat = dayCode & sDateSep & moCode & sDateSep & yrCode

                Case "*USA"
                    strDateFormat = "mm/dd/yyyy"

                Case "*ISO", "*JIS"
                    strDateFormat = "yyyy-mm-dd"


                Case "*EUR"
                    strDateFormat = "dd.mm.yyyy"

                Case "*JL1"
                    strDateFormat = "yyyy" & sDateSep & "y"

                Case "*JUL"
                    strDateFormat = yrCode & sDateSep & "y"

                ' Unknown or empty format codes fall back to "General".
                Case Else
                    strDateFormat = "General"

            End Select
            lastDateFormMask = strDateFormat
            firstTimeThrough = True
            Return strDateFormat
        Else
            Return lastDateFormMask
        End If

    End Function
End Class
