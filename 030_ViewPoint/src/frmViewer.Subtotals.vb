' Adds subtotal and grand-total rows to the viewer grid, removes them, and maps row ranges between
' grid rows and data rows. DoSubtotals reads the settings in tmpViewObj.Subtotals and fills a
' string array with one column per result column. CalcSubtotals fills that array with results, and
' insertSubtotalRow writes it into new grid rows. Those rows and their cells are tagged
' "subtotal", and ClearSubtotals, CalcSubtotals and both range-mapping routines depend on that
' tag. The rest of the file drives the menu timer in a classic dashboard, the drill-down refresh
' rate, and chart creation from a dashboard cell range.
Imports System.Runtime.InteropServices
Imports SEQUEL.Data
Imports SEQUEL.Data.modCommon
Imports SEQUEL.Data.prefsConstants
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Data.modGrid
Imports SEQUEL.TemplateWizard
Imports SEQUEL.Dashboard
Imports MidaVan
Imports SEQUEL.Common.Utilities
Imports SEQUEL.ShowCase.Graph
Imports AxGraphsLib
Imports GraphsLib

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements IRegroupGrid, IFrmViewer, IGraphDataSource

#Region "Subtotals"

    ''' <summary>
    ''' Rebuilds all subtotal rows from the current settings. With neither a grand total nor a group
    ''' field set, it only clears them. Otherwise it may fetch the remaining records, clears the old
    ''' rows, totals each run of equal group values, and then adds the grand total. SkipWarning
    ''' answers the retrieval prompt with Yes.
    ''' </summary>
    Friend Sub DoSubtotals _
        (Optional ByVal SkipWarning As Boolean = False)

        Dim tmpGroupVal As String
        Dim currGroupVal As String
        Dim tmpSEQUELcolumn As SEQUELcolumn
        Dim rowctr As Integer
        Dim currRowStart As Integer
        Dim lastRow As Integer
        Dim SubtotalArr(,) As String
        Dim subText As String
        Dim groupCol As Integer
        Dim SubtotalCol As Integer
        Dim ctr As Integer
        ' Static, so it keeps its value across calls. While GetRecords is running it is True,
        ' which stops a nested call from asking about retrieval again.
        Static processing As Boolean
        Dim msg As String
        Dim response As MsgBoxResult

        Try

            msg = "DoSubtotals - start"
            DebugPrint(msg)

            ' With both options off, subtotal rows are removed and the column sizing and quick
            ' totals are refreshed, but no new rows are computed.
            If tmpViewObj.Subtotals.GrandTotal = False And _
                tmpViewObj.Subtotals.GroupField = "" Then
                'User wants to clear subtotals

                ClearSubtotals()

                'Resize columns on the grid
                If (inClassicDashboard = False) Then
                    SizeGridColumns()
                End If

                'Show the quick totals
                doQuickTotals()

                Exit Sub
            End If


            msg = "DoSubtotals - 1"
            DebugPrint(msg)

            If AllRecordsRetrieved = False AndAlso processing = False Then
                'User hasn't retrieved all records.

                processing = True

                If SkipWarning = True Then
                    response = MsgBoxResult.Yes
                Else
                    msg = "Not all records have been retrieved. Retrieve " & _
                        "remaining records before calculating subtotals?"
                    response = safeMsgBox(msg, vbQuestion + vbYesNoCancel, _
                        "Subtotals", Nothing, Nothing, Enum_msgType.WarningMsg)
                End If

                ' Any answer other than No or Cancel is treated as Yes, so every path continues
                ' with either a fetch or an early exit.
                If response <> MsgBoxResult.No And _
                    response <> MsgBoxResult.Cancel Then

                    response = MsgBoxResult.Yes
                End If

                Select Case response
                    Case MsgBoxResult.Yes
                        GetRecords(True, True, False)
                    Case MsgBoxResult.No, MsgBoxResult.Cancel
                        processing = False
                        Exit Sub
                End Select

                processing = False

            End If


            CursorBusy()

            msg = "DoSubtotals - 2"
            DebugPrint(msg)

            rowctr = 0
            tmpGroupVal = ""
            currRowStart = 0
            lastRow = 0

            ' Freezes window painting while rows are inserted. Both the normal path and the Catch
            ' block must call LockWindowUpdate(0), or the window stays frozen.
            LockWindowUpdate(Me.hWnd)

            'Clear out the existing subtotals
            ClearSubtotals()

            msg = "DoSubtotals - 3"
            DebugPrint(msg)

            ' Layout of SubtotalArr: index 0 holds the subtotal function name, 1 the display
            ' format, and 2 the result written by CalcSubtotals. The second index is the grid
            ' column number, starting at 1, so column 0 keeps no function.
            ReDim SubtotalArr(3, 0)

            subText = ""

            'Add an array column for each SEQUEL column
            ReDim SubtotalArr(3, tmpViewObj.SEQUELcolumns.count(False))

            'Loop through the selected columns and find the 
            'functions and formats they want to use
            For ctr = 1 To tmpViewObj.SEQUELcolumns.count(False)
                tmpSEQUELcolumn = tmpViewObj.SEQUELcolumns.Item(ctr, False)

                SubtotalArr(0, ctr) = tmpSEQUELcolumn.SubtotalFunction

                'Initialize formats to "General"...
                SubtotalArr(1, ctr) = "General"

                ' The format is copied from the first data row, so sums, averages, minima and
                ' maxima look like the column they total. A count keeps "General" because it is a
                ' number of rows, not a value in the column's units.
                If tmpSEQUELcolumn.SubtotalFunction IsNot Nothing Then
                    Select Case tmpSEQUELcolumn.SubtotalFunction.ToLower
                        Case "sum", "average", "minimum", "maximum"
                            SubtotalArr(1, ctr) = _
                                    grdView.Rows.At(1).Cells(ctr).Style.Format
                        Case "count"
                            'keeps the "General" format
                        Case Else
                            'Do nothing right now...
                            'just handled the ones we know about
                    End Select
                End If
            Next


            msg = "DoSubtotals - 4"
            DebugPrint(msg)

            'Get the SEQUELcolumn object for the group field
            'and grab the index number from it.
            groupCol = 0
            ' Group totals are made only when a group field is named. If the column cannot be
            ' found, groupCol stays 0.
            If tmpViewObj.Subtotals.GroupField.Length > 0 Then

                tmpSEQUELcolumn = _
                        tmpViewObj.SEQUELcolumns.Item(tmpViewObj.Subtotals.GroupField, False)

                If Not tmpSEQUELcolumn Is Nothing Then
                    groupCol = tmpSEQUELcolumn.ResultIndex
                End If


                'Loop through the grid and find the group values
                rowctr = 1
                currRowStart = 1
                lastRow = 1
                ' The upper bound re-reads Rows.Count on each pass, because the inserts inside the
                ' loop make the grid grow. The extra pass at rowctr = Rows.Count is past the last
                ' data row.
                Do While rowctr <= grdView.Rows.Count
                    If rowctr < grdView.Rows.Count Then
                        tmpGroupVal = grdView.Rows.At(rowctr).Cells(groupCol).Value
                    Else
                        ' On that extra pass, a one-character string made of a double quote stands
                        ' in for the next group value, so the group change fires and the last
                        ' group is totalled too.
                        tmpGroupVal = """"
                    End If


                    ' The first value read becomes the current group, so the first row never
                    ' counts as a change.
                    If currGroupVal Is Nothing Then currGroupVal = tmpGroupVal

                    'Changed the group
                    If (currGroupVal <> tmpGroupVal) Then

                        lastRow = rowctr - 1

                        'Loop through the columns for the current
                        'group and calc the subtotals
                        CalcSubtotals(SubtotalArr, currRowStart, lastRow)

                        subText = currGroupVal & " Total"

                        ' Each insert at or before the current row pushes it down one, so rowctr
                        ' moves with it. For example, with A in rows 1–2 and B in row 3, a total
                        ' below goes in at 3 and rowctr becomes 4. A total above then goes in at 1
                        ' and rowctr becomes 5, which is where B now sits.
                        If tmpViewObj.Subtotals.TotalsBelow = True Then
                            insertSubtotalRow(lastRow + 1, groupCol, subText, _
                                    SubtotalArr)
                            rowctr = rowctr + 1
                        End If
                        If tmpViewObj.Subtotals.TotalsAbove = True Then
                            insertSubtotalRow(currRowStart, groupCol, subText, _
                                    SubtotalArr)
                            rowctr = rowctr + 1
                        End If

                        currGroupVal = tmpGroupVal
                        ' After the shifts, rowctr is the first row of the new group, and its next
                        ' group total starts from there.
                        currRowStart = rowctr
                    End If

                    rowctr = rowctr + 1

                Loop

            End If


            '********************************************************
            'Loop through the grdView again to and calc grand totals
            '********************************************************
            msg = "DoSubtotals - 5"
            DebugPrint(msg)

            ' Grand-total labels go in the group column, or in column 1 when there is no group, so
            ' the label never lands in column 0.
            SubtotalCol = groupCol
            If groupCol = 0 Then
                SubtotalCol = 1
            End If

            If tmpViewObj.Subtotals.GrandTotal = True Then
                currRowStart = 1
                ' The range includes any group subtotal rows. CalcSubtotals skips their cells by
                ' tag, so they are not counted twice.
                lastRow = grdView.Rows.Count - 1

                CalcSubtotals(SubtotalArr, currRowStart, lastRow)

                subText = "Grand Total"

                If tmpViewObj.Subtotals.TotalsBelow = True Then
                    insertSubtotalRow(lastRow + 1, SubtotalCol, subText, SubtotalArr)
                End If
                If tmpViewObj.Subtotals.TotalsAbove = True Then
                    insertSubtotalRow(1, SubtotalCol, subText, SubtotalArr)
                End If
            End If

            'Size the columns to make subtotals more readable
            grdView.AutoSizeColumns(SubtotalCol, SubtotalCol)

            ' Only columns with a subtotal function are autosized. The label column was sized just
            ' above.
            For ctr = 0 To SubtotalArr.GetUpperBound(1)
                If SubtotalArr(0, ctr) IsNot Nothing Then
                    grdView.AutoSizeColumns(ctr, ctr)
                End If
            Next


            msg = "DoSubtotals - 6"
            DebugPrint(msg)
            ' Scrolls back to the top after the inserts, so a grand total placed at row 1 is
            ' visible.
            grdView.TopRow = 0


            LockWindowUpdate(0)

            CursorReset(False)


            msg = "DoSubtotals - 7"
            DebugPrint(msg)

            'Resize columns on the grid
            If (inClassicDashboard = False) Then
                SizeGridColumns()
            End If


            msg = "DoSubtotals - 8"
            DebugPrint(msg)

            'Show the quick totals
            doQuickTotals()

        Catch ex As Exception
            LockWindowUpdate(0)
            CursorReset(False)

            msg = "Error in DoSubtotals"
            DebugPrint(msg)
            msg = ex.Message
            DebugPrint(msg)

            ' An empty result has no rows to total, so it gets no message.
            If grdView.RowCount > 1 Then
                msg = "Subtotals could not be calculated. " & ex.Message
                safeMsgBox(msg, vbExclamation + vbOKOnly, _
                    "Subtotals", Nothing, Nothing, Enum_msgType.WarningMsg)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Inserts one subtotal row at the given grid position. It writes the label into breakCol and
    ''' each computed result from Arr row 2, and styles each cell from the grid's "Subtotals" style
    ''' and the Arr row 1 format.
    ''' </summary>
    Private Sub insertSubtotalRow _
    (ByVal row As Integer, ByVal breakCol As Integer, _
    ByVal breakText As String, ByVal Arr(,) As String)

        Dim tmpRow As SGRow
        Dim tmpCell As SGCell
        Dim tmpStyle As SGStyle
        Dim ctr As Integer

        tmpStyle = (Me.grdView.Styles("Subtotals"))


        Me.grdView.Rows.InsertAt(row, CType(2, sgDataFormat), "", ",")

        tmpRow = Me.grdView.Rows.At(row)
        ' The row tag lets ClearSubtotals and the range-mapping routines tell this row apart from
        ' data rows.
        tmpRow.Tag = "subtotal"
        tmpRow.Cells.Item(breakCol).Value = breakText

        ' The loop starts at 1, so column 0 gets no style or tag. A label in column 0 comes only
        ' from the assignment above.
        For ctr = 1 To Arr.GetUpperBound(1)
            tmpCell = tmpRow.Cells.Item(ctr)
            tmpCell.Style.BackColor = tmpStyle.BackColor
            tmpCell.Style.ForeColor = tmpStyle.ForeColor
            tmpCell.Style.Font = tmpStyle.Font
            tmpCell.Style.Format = Arr(1, ctr)
            tmpCell.Tag = "subtotal"
            If ctr = breakCol Then
                tmpCell.Value = breakText
            End If
            ' If the label column also has a subtotal function, its result replaces the label text
            ' written just above.
            If Not Arr(0, ctr) Is Nothing Then
                tmpCell.Value = Arr(2, ctr)
            End If
        Next

    End Sub

    ''' <summary>
    ''' For each column with a function, combines the cells from rowStart to rowEnd and stores CStr
    ''' of the result in Arr(2, column). Cells tagged "subtotal" are skipped. Every other cell
    ''' counts toward ctrVals, even an empty or non-numeric one, and such a value becomes 0.
    ''' </summary>
    Private Sub CalcSubtotals _
    (ByRef Arr(,) As String, ByVal rowStart As Integer, ByVal rowEnd As Integer)

        Dim Sum As Double
        Dim ctr As Integer
        Dim colctr As Integer
        Dim val As Double
        Dim tmpVal As String
        Dim ctrVals As Integer
        Dim tmpFunction As String = ""
        Dim tmpCell As SGCell

        For colctr = 0 To Arr.GetUpperBound(1)
            Sum = 0
            ctrVals = 0
            If Arr(0, colctr) IsNot Nothing Then
                tmpFunction = Arr(0, colctr)

                For ctr = rowStart To rowEnd

                    tmpCell = Me.grdView.Rows.At(ctr).Cells.Item(colctr)

                    ' Skipping tagged cells keeps group subtotal rows out of a grand total that
                    ' spans the whole grid.
                    If (tmpCell.Tag <> "subtotal") Then
                        tmpVal = tmpCell.Value
                        ctrVals = ctrVals + 1

                        Try
                            val = CDbl(tmpVal)
                        Catch ex As Exception
                            val = 0
                        End Try


                        Select Case Arr(0, colctr).ToLower
                            Case "sum"
                                Sum = Sum + val
                            Case "average"
                                Sum = Sum + val
                            Case "minimum"
                                ' Minimum and maximum take the first counted value as their
                                ' starting point, so a leading 0 from Sum's reset has no effect.
                                ' For example, "5", "abc", "3" gives a minimum of 0, because "abc"
                                ' counts as 0.
                                If ctrVals = 1 Then
                                    Sum = val
                                End If
                                If val < Sum Then
                                    Sum = val
                                End If
                            Case "maximum"
                                If ctrVals = 1 Then
                                    Sum = val
                                End If
                                If val > Sum Then
                                    Sum = val
                                End If
                            Case "count"
                                'nothing...

                        End Select

                    End If
                Next

                Select Case tmpFunction.ToLower
                    Case "sum"
                        'nothing...

                    Case "average"
                        ' Divides by the number of non-subtotal cells, blanks included. For
                        ' example, "10", "", "4" gives 14 / 3.
                        Sum = Sum / ctrVals

                    Case "minimum", "maximum"
                        'nothing...

                    Case "count"
                        Sum = ctrVals

                End Select

                ' Results are kept as strings because the array also holds function names and
                ' formats.
                Arr(2, colctr) = CStr(Sum)

            End If
        Next

    End Sub


    ''' <summary>
    ''' Deletes every row tagged "subtotal" and leaves row 0 and all untagged rows in place.
    ''' </summary>
    Private Sub ClearSubtotals()

        Dim rowctr As Integer
        Dim tmpRow As SGRow

        'Loop thru the grid and remove the existing
        'subtotal rows
        rowctr = Me.grdView.Rows.Count - 1
        ' Walks from the bottom up, so removing a row never shifts a row that has not been checked
        ' yet.
        Do While rowctr >= 1
            tmpRow = Me.grdView.Rows.At(rowctr)
            If tmpRow.Tag = "subtotal" Then
                Me.grdView.Rows.Remove(tmpRow.Key)
            End If
            rowctr = rowctr - 1
        Loop

    End Sub

    Private Sub miSubtotals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSubtotals.Click
        ShowSubtotalsDialog()
    End Sub

    Private Sub tsbSubtotals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSubtotals.Click
        ShowSubtotalsDialog()
    End Sub

    ''' <summary>
    ''' Grid grouping and subtotal rows are not used together. The user must agree to remove the
    ''' groups, or the dialog is not shown.
    ''' </summary>
    Private Sub ShowSubtotalsDialog()
        If grdView.Groups.Count > 0 Then
            If MessageBox.Show("Subtotals cannot be used with grouped fields. Do you want to ungroup the data?", "Subtotals", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                grdView.Groups.RemoveAll()
                Me.Refresh()
            Else
                Exit Sub
            End If
        End If

        ' The subtotal dialog gets this form and the current view object to work with.
        Dim frmSubs As New frmSubtotals

        frmSubs.ShowForm(Me, tmpViewObj)

    End Sub

    ''' <summary>
    ''' Turns a grid-row range that may include subtotal rows into data-row numbers. Row numbers are
    ''' counted over untagged rows only. It does nothing when no subtotals are set.
    ''' </summary>
    Private Sub UpdateSelectedDataRangeForSubtotals(ByRef tmpDataRange As DataRangeStruct)

        If tmpViewObj.Subtotals.GrandTotal = False And _
            tmpViewObj.Subtotals.GroupField = "" Then
            'User wants to clear subtotals

            Exit Sub
        End If

        Dim Start As Integer = 0
        Dim finish As Integer = 0
        Dim rowctr As Integer = 0
        Dim max_offset As Integer

        max_offset = tmpDataRange.RowEnd

        ' rowctr counts untagged rows up to RowEnd. Start is that count at the first untagged row
        ' at or after RowStart. For example, with rows 1 A, 2 A, 3 subtotal, 4 B, 5 B, a range of
        ' 2..5 becomes 2..4.
        For i As Integer = 1 To max_offset
            If grdView.Rows.At(i).Tag <> "subtotal" Then
                rowctr = rowctr + 1
                If i >= tmpDataRange.RowStart Then
                    If Start = 0 Then Start = rowctr
                End If
            End If
        Next
        ' This reduces to rowctr, the number of data rows up to the old RowEnd.
        finish = Start + (rowctr - Start)

        tmpDataRange.RowStart = Start
        tmpDataRange.RowEnd = finish

    End Sub

    ''' <summary>
    ''' The reverse mapping: turns data-row numbers into grid-row numbers by skipping tagged rows.
    ''' Using the same five rows, a range of 2..4 becomes 2..5.
    ''' </summary>
    Private Sub GetActualDataRange _
    (ByRef tmpdatarange As DataRangeStruct)

        Dim StartRow As Integer = 0
        Dim Start As Integer = 0
        Dim rowctr As Integer = 0
        Dim ctr As Integer = 0
        Dim len As Integer
        Dim i As Integer

        len = tmpdatarange.RowEnd - tmpdatarange.RowStart + 1  'offset in the range

        ' StartRow is the grid row of data row RowStart. ctr counts data rows from there, and the
        ' loop stops when it reaches the range length len.
        For i = 1 To Me.grdView.Rows.Count - 1
            If Me.grdView.Rows.At(i).Tag <> "subtotal" Then
                rowctr = rowctr + 1
                If rowctr >= tmpdatarange.RowStart Then
                    If StartRow = 0 Then
                        StartRow = i
                        ctr = 1
                    Else
                        ctr += 1
                    End If
                    If ctr = len Then
                        Start = i
                        Exit For
                    End If
                End If
            End If
        Next

        ' If the range runs past the data, the loop ends with i equal to Rows.Count. The end then
        ' becomes Rows.Count - 1, the last grid row.
        If Start = 0 Then
            Start = i - 1
        End If

        tmpdatarange.RowStart = StartRow
        tmpdatarange.RowEnd = Start

    End Sub

#End Region

#Region "Menu Timer"

    ''' <summary>
    ''' In a classic dashboard, the timer runs only while a menu is open.
    ''' </summary>
    Private Sub MainMenu1_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenu1.MenuActivate
        If inClassicDashboard Then
            MenuTimer.Enabled = True
        End If
    End Sub

    Private Sub MainMenu1_MenuDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenu1.MenuDeactivate
        If inClassicDashboard Then
            MenuTimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' On each tick, the top-level drop-downs close once the mouse pointer is outside the form's
    ''' client area. Any error stops the timer, so it cannot fail again on every tick.
    ''' </summary>
    Private Sub MenuTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTimer.Tick
        Try
            'Close the open menus once the mouse leaves the form
            If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
                For Each menuItem As ToolStripMenuItem In MainMenu1.Items
                    menuItem.HideDropDown()
                Next
            End If
        Catch ex As Exception
            MenuTimer.Enabled = False
        End Try
    End Sub

#End Region

#Region "Auto Refresh Drilldown"

    '*******************************************************************************
    'Type: Property
    'Description: Determines the refresh rate of the Viewer when it is being used
    '       as a drill-down from a Dashboard control
    '*******************************************************************************
    Public Property RefreshRate() As Integer
        Get
            RefreshRate = autoRefreshRate
        End Get

        Set(ByVal newVal As Integer)
            ' Setting the rate resets lastRefreshTime to DateAndTime.Timer, which is the seconds
            ' since midnight. A positive rate starts tmrRefresh, and zero or a negative rate stops
            ' it.
            autoRefreshRate = newVal
            lastRefreshTime = CSng(DateAndTime.Timer)

            'Turn the refresh on or off
            If (autoRefreshRate > 0) Then
                tmrRefresh.Enabled = True
            Else
                tmrRefresh.Enabled = False
            End If
        End Set
    End Property

#End Region 'Auto Refresh Drilldown

#Region "Common Code for Dashbaords"

    '*******************************************************************************
    'Type: Function
    'Description: Selects the specified cells in the spreadsheet window and creates
    '       the new graph based on those cells
    '*******************************************************************************
    Function createChartFromDashboard _
    ( _
    ByVal iRStart As Short, _
    ByVal iREnd As Short, _
    ByVal iCStart As Short, _
    ByVal iCEnd As Short, _
    ByVal DashboardHostControlHandle As Integer _
    ) As String

        'start with a blank selection range
        Me.grdView.Selection.Ranges.RemoveAll()

        'add the range of values requested to the selection
        Me.grdView.Selection.Ranges.Add(sgRangeType.sgCellRange, iCStart, iRStart, iCEnd, iREnd)

        ' The range was added with its column bounds before its row bounds, and it is still
        ' selected when GraphNew runs. The selection is cleared afterwards, so it does not stay on
        ' the grid.
        GraphNew(DashboardHostControlHandle)

        'clear the selection range prior to exiting
        Me.grdView.Selection.Ranges.RemoveAll()

        ' Returns the same fixed value on every call.
        Return ""
    End Function

#End Region 'Common Code for Dashbaords


End Class 'frmViewer
