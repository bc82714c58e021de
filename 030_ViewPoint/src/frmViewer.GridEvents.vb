#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports SEQUEL.Common.Images
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Dashboard
Imports SEQUEL.Common.Utilities

#End Region

Partial Public Class frmViewer    'Form implements IFrmViewer so contains need these props
    Inherits System.Windows.Forms.Form
    Implements IRegroupGrid, IFrmViewer, IGraphDataSource


#Region "Member Variables"

#End Region


#Region "Member Variables"

    '10hs2

    'Print Speed Improvements

#End Region


#Region "SEQUEL Events"
    Private Sub tmpOption_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles tmpOption.RequestComplete
        ' On Error Resume Next makes any failing step, including the Mid/Left parsing of a short
        ' ReturnData, go on to the next statement instead of leaving the handler.
        On Error Resume Next

        Dim sCmd As String = ""
        Dim retVal As Integer
        Dim fSplFile As New frmSplFile
        Dim tmpStr As String = ""
        Dim tmpStr2 As String = ""
        Dim tmpStr3 As String = ""
        Dim tmpStr4 As String = ""
        ' ReturnData is read by position: characters 1-7 go to tmpStr, characters 8-16 go to
        ' tmpStr2, and everything from character 17 on becomes sCmd. With a 20-character
        ' ReturnData, sCmd holds its last 4 characters.
        tmpStr = Microsoft.VisualBasic.Left(ReturnData, 7)
        'v9101 Display Report and Display Report Splf
        tmpStr2 = Mid(ReturnData, 8, 9)
        sCmd = Mid(ReturnData, 17)
        ' The cursor is reset before the return code is looked at, so every branch below starts
        ' with it already restored.
        CursorReset(False)
        Select Case ReturnCode
            Case 9000 'successful return code
                Me.Close()

            Case 30 'Run an program need to shell to program
                ' A result of 32 or less from RunAppRequest is treated as a failure here and in
                ' every other launch in this file. The full ReturnData is passed both as the
                ' request and as the text for the error.
                retVal = RunAppRequest(Handle.ToInt32(), ReturnData, 1)
                If retVal <= 32 Then
                    ShowShellError(retVal, ReturnData)
                End If
            Case 40 'RUN AN EXTERNAL PROGRAM


                ' For code 40 the sub-command is the first 7 characters of sCmd, which starts at
                ' character 17 of ReturnData. Code 10 below reads the first 7 characters of
                ' ReturnData itself.
                Select Case Microsoft.VisualBasic.Left(sCmd, 7)
                    Case "RUNVIEW"
                        Dim sViewFile As String
                        'v10.5.4 Add option to display linked scripts
                        sViewFile = Trim$(Mid$(sCmd, 11))
                        If sViewFile.Contains("/") = False Then
                            sViewFile = "*LIBL/" & sViewFile
                        End If
                        Dim sTmpString As String = tmpConnection.SystemName & "/" & sViewFile
                        ' This call passes True and the current view object. The conditional
                        ' branch passes False and Nothing instead.
                        ParseParameters.ParseParms(sTmpString, True, tmpViewObj, False, 0, Nothing, Nothing)
                    Case "DSPSPLF"
                        'v8200
                        ' make sure you clean up!
                        fSplFile.tmpViewObj = CreateSEQUELobject(tmpViewObj.ObjectSystem, tmpViewObj.ObjectLibrary, tmpViewObj.ObjectName, tmpViewObj, "", "", "")
                        ' After dropping 10 characters, the fields are read at 1-10, 11-20, 26-51
                        ' and 52-55, and characters 21-25 are skipped. The fields are joined in
                        ' the order first, third, second, fourth and then trimmed before display.
                        sCmd = Mid(sCmd, 11)
                        tmpStr = Microsoft.VisualBasic.Left(sCmd, 10)
                        tmpStr2 = Mid(sCmd, 11, 10)
                        tmpStr3 = Mid(sCmd, 26, 26)
                        tmpStr4 = Mid(sCmd, 52, 4)
                        fSplFile.DisplaySpoolFile(Trim(tmpStr & tmpStr3 & tmpStr2 & tmpStr4), False, frmSplFile.enumSpoolType.sqlDSPSPLF)
                        ' Only the local reference is released. The spool-file form is created
                        ' once per event at the top of the handler.
                        fSplFile = Nothing
                    Case "VPSHELL"
                        ' The program to run starts at character 9 of sCmd, after the 7-letter
                        ' keyword and one more character.
                        retVal = RunAppRequest(Handle.ToInt32(), Mid(sCmd, 9), 1)
                        If retVal <= 32 Then
                            sCmd = Mid(sCmd, 9)
                            ShowShellError(retVal, sCmd)
                        End If
                End Select

            Case 9990 'Successful conditional return
                UpdateStatus(1, "Ready...")
                ' Setting the WithEvents field to Nothing detaches this handler, so the finished
                ' option raises no more events here.
                tmpOption = Nothing

            Case 10 'CONDITIONAL RUN AN EXTERNAL PROGRAMe
                Select Case Microsoft.VisualBasic.Left(ReturnData, 7)
                    ' RUNSCRI has no action in this handler.
                    Case "RUNSCRI" 'v10.5.4 Runscript cmd will pass through a prompted String command
                    Case "RUNVIEW"
                        Dim viewfile As String
                        'v10.5.4 Add option to display linked scripts
                        viewfile = Trim(Mid$(sCmd, 11))
                        If viewfile.Contains("/") = False Then
                            viewfile = "*LIBL/" & viewfile
                        End If
                        Dim sTmpString As String = tmpConnection.SystemName & "/" & viewfile
                        ParseParameters.ParseParms(sTmpString, False, Nothing, False, 0, Nothing, Nothing)
                    Case "DSPSPLF"
                        'v8600
                        fSplFile.tmpViewObj = CreateSEQUELobject(tmpViewObj.ObjectSystem, tmpViewObj.ObjectLibrary, tmpViewObj.ObjectName, tmpViewObj, "", "", "")
                        ' Unlike the code-40 branch, the fields here are cut from ReturnData
                        ' itself, starting at character 11, not from sCmd.
                        sCmd = Mid$(ReturnData, 11)
                        tmpStr = Microsoft.VisualBasic.Left(sCmd, 10)
                        tmpStr2 = Mid(sCmd, 11, 10)
                        tmpStr3 = Mid(sCmd, 26, 26)
                        tmpStr4 = Mid(sCmd, 52, 4)
                        fSplFile.DisplaySpoolFile(Trim(tmpStr & tmpStr3 & tmpStr2 & tmpStr4), False, frmSplFile.enumSpoolType.sqlDSPSPLF)
                        fSplFile = Nothing
                    Case "VPSHELL"
                        ' The command is taken from character 9 of ReturnData, not of sCmd.
                        sCmd = Mid$(ReturnData, 9)
                        retVal = RunAppRequest(Handle.ToInt32(), sCmd, 1)
                        If retVal <= 32 Then
                            sCmd = Mid$(ReturnData, 9)
                            ShowShellError(retVal, sCmd)
                        End If
                End Select

            Case 9999
                UpdateStatus(1, "Error running option")
                'v9101 msg boxes to display modal on designer when frmViewer is called from design
                If Not Me.Visible And mbFromDesign Then
                    ' Setting COMFormHwnd to the designer window, and passing no owner form, makes
                    ' the message appear over the designer while this form is hidden.
                    ActiveConnections.COMFormHwnd = objDesigner.ASCdsn.hwnd
                    ShowErrorMessage(ReturnData, tmpViewObj.ObjectSystem, Nothing, False)
                Else
                    ShowErrorMessage(ReturnData, tmpViewObj.ObjectSystem, Me, False)
                End If
                ' The option is dropped after an error, just as after a conditional success.
                tmpOption = Nothing
            ' Code 0 leaves tmpOption attached, so more RequestComplete events can arrive for the
            ' same option.
            Case 0 'Continue running option
        End Select
    End Sub
    Private Sub tmpConnection_GotFileField(ByRef Field As String, _
                                            ByRef FieldAttribute As String, _
                                            ByRef Text As String, _
                                            ByRef ColHdg As String, _
                                            ByRef EditCode As String, _
                                            ByRef EditWord As String, _
                                            ByRef AliasName As String, _
                                            ByRef EventTarget As Integer) Handles tmpConnection.GotFileField
        ' Events that arrive after the form is disposed are ignored.
        If IsDisposed Then Exit Sub
        ' Only events aimed at this window's handle raise the exception. Events for other targets
        ' pass through silently.
        If EventTarget = Handle.ToInt32 Then
            Throw New NotImplementedException("Moved to Regroup Facade")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The handle is returned as an Integer, the same form RunAppRequest receives in this file.
    ''' </summary>
    Public ReadOnly Property hWnd As Integer
        Get
            Return Handle.ToInt32
        End Get
    End Property
    Public ReadOnly Property Caption As String
        Get
            Return Text
        End Get
    End Property

#Region "Regroup Functionality"
    ''' <summary>
    ''' This pairs with BeforeClickSort. Grouped grids get their row heights redone and their groups
    ''' reopened. Ungrouped grids are scrolled back using the column position recorded before the
    ''' sort.
    ''' </summary>
    Private Sub grdView_AfterClickSort(sender As Object, e As AxMidaVan.DIsgGridEvents_AfterClickSortEvent) Handles grdView.AfterClickSort

        With grdView
            If .Groups.Count > 0 Then
                ResizeRows()
                .RefreshGroups(MidaVan.sgExpand.sgExpandOpen)
            Else
                ' miScrollPos is the 1-based first visible column found in BeforeClickSort, so 1
                ' is taken off before calling Scroll.
                .Scroll(0, miScrollPos - 1)
            End If

            .Redraw()
        End With
    End Sub

    Private Sub grdView_AfterGroupChange(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_AfterGroupChangeEvent) Handles grdView.AfterGroupChange
        Dim colIndex As Integer

        On Error Resume Next
        DebugPrint("grdView_AfterGroupChange " & e.groupOrColIndex)
        With grdView
            ' With a tiled background the grouped column is hidden (see BeforeGroupChange). So
            ' when column 1 is grouped, the width change goes to column 2.
            If e.groupOrColIndex = 1 And .BkgPictureAlignment = MidaVan.sgPicAlignment.sgAlignTile Then
                colIndex = 2
            Else
                colIndex = 1
            End If

            If e.operation = MidaVan.sgGroupOperation.sgAdd Then
                ' On add, the adjusted column and the column recorded in BeforeGroupChange each
                ' grow by the width of "EX" in txtResult's font.
                .Columns.At(colIndex).Width = .Columns.At(colIndex).Width + TextWidthGDI(txtResult, "EX")
                .Columns.At(mlColChg).Width = .Columns.At(mlColChg).Width + TextWidthGDI(txtResult, "EX")
            ElseIf e.operation = MidaVan.sgGroupOperation.sgRemove Then
                ' On remove, the same "EX" width is taken back, and the ungrouped column is shown
                ' again if it was hidden.
                .Columns.At(colIndex).Width = .Columns.At(colIndex).Width - TextWidthGDI(txtResult, "EX")
                .Columns.At(e.groupOrColIndex).Width = .Columns.At(e.groupOrColIndex).Width - TextWidthGDI(txtResult, "EX")
                If .Columns.At(e.groupOrColIndex).Hidden = True Then
                    .Columns.At(e.groupOrColIndex).Hidden = False
                End If
            End If
        End With

        ' Group totals are reapplied after every group change, whether a group was added or
        ' removed.
        ApplyGroupTotal()
    End Sub

    Private Sub grdView_AfterScroll(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_AfterScrollEvent) Handles grdView.AfterScroll
        With grdView
            ' More records are fetched when the last visible row reaches the end of the loaded
            ' rows. For example, RowCount 100, TopRow 80 and VisibleRows 20 give 100 >= 100, so
            ' the next batch is requested, unless all records are already in.
            If .RowCount > 1 AndAlso .TopRow + .VisibleRows >= .RowCount And Not AllRecordsRetrieved Then GetRecords(False, False, False)
        End With
    End Sub

    Private Sub grdView_BeforeClickSort(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_BeforeClickSortEvent) Handles grdView.BeforeClickSort
        With grdView
            ' The search runs only when the grid has no groups. If columns 1 and 2 are hidden and
            ' column 3 is visible, miScrollPos ends at 3. The loop stops at ColCount even if no
            ' visible column is found.
            If .Groups.Count = 0 Then
                miScrollPos = 1
                Do While .Columns.Item(miScrollPos).Visible = False And miScrollPos < .ColCount
                    miScrollPos = miScrollPos + 1
                Loop
            End If
        End With
    End Sub

    Private Sub grdView_BeforeGroupChange(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_BeforeGroupChangeEvent) Handles grdView.BeforeGroupChange
        ' The column index is stored here so that AfterGroupChange can resize the same column.
        mlColChg = e.groupOrColIndex

        With grdView
            ' Only with a tiled background is a column hidden while it is grouped and shown again
            ' when its group is removed.
            If .BkgPictureAlignment = MidaVan.sgPicAlignment.sgAlignTile Then
                If e.operation = MidaVan.sgGroupOperation.sgRemove Then
                    .Columns.Item(.Groups.Item(e.groupOrColIndex).GroupingColumn).Hidden = False
                ElseIf e.operation = MidaVan.sgGroupOperation.sgAdd Then
                    .Columns.Item(e.groupOrColIndex).Hidden = True
                End If
            End If
        End With

        ' Adding a group always calls SortSet with mode 1.
        If e.operation = MidaVan.sgGroupOperation.sgAdd Then SortSet(1, False)
    End Sub

    Private Sub grdView_ColMove(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_ColMoveEvent) Handles grdView.ColMove
        ' Every column drag is cancelled, so the column order never changes by mouse.
        e.cancelMove = True
    End Sub

    Private Sub grdView_ColResize(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_ColResizeEvent) Handles grdView.ColResize
        ' Columns cannot be narrower than 5. Word-wrapped columns need row heights redone after a
        ' resize.
        If grdView.Columns.Item(e.colIndex).Width < 5 Then
            grdView.Columns.Item(e.colIndex).Width = 5
        ElseIf grdView.Columns.At(e.colIndex).Style.WordWrap = True Then
            ResizeRows()
        End If
    End Sub
#End Region

#Region "Double Click"
    Private Sub grdView_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdView.DblClick
        With grdView
            ' mlCurRow comes from the last MouseDown. Only data rows below the header switch the
            ' view to mode "S".
            If mlCurRow > 0 And .Rows.At(mlCurRow).Type = MidaVan.sgRowType.sgRowData Then
                SetViewMode("S")
            End If
        End With
    End Sub
#End Region
#Region "Event Fetch Cell Tip"
    Private Sub grdView_FetchCellTip(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_FetchCellTipEvent) Handles grdView.FetchCellTip
        Dim sTip As String = ""

        ' fill in the cell tip only if the cell text ( plus inset ) is wider than the column
        With grdView
            ' The header row and column 0 never get a tip.
            If .Rows.Item(e.rowKey).Position = 0 Or e.colIndex = 0 Then
                e.cellTipText = ""
                Exit Sub
            ElseIf IsDBNull(.CellAt(.Rows.Item(e.rowKey).Position, e.colIndex).Text) Or .Columns.At(e.colIndex).Style.WordWrap = True Then
                sTip = ""
            Else
                sTip = .CellAt(.Rows.Item(e.rowKey).Position, e.colIndex).Text
            End If

            ' txtResult takes the cell's font so that TextWidthGDI measures the text as the grid
            ' draws it.
            txtResult.Font = cvtFont(.CellAt(.Rows.Item(e.rowKey).Position, e.colIndex).Style.Font)

            ' A tip is shown only when the text width plus a 31-pixel inset is wider than the
            ' column. For text 80 wide, a 100-wide column shows the tip (111 > 100) and a 120-wide
            ' column does not.
            If TextWidthGDI(txtResult, sTip) + 31 > .Columns.At(e.colIndex).Width Then
                e.cellTipText = sTip
            Else
                e.cellTipText = ""
            End If
        End With
    End Sub
#End Region
#Region "MouseDown"
    Private Sub grdView_MouseDownEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_MouseDownEvent) Handles grdView.MouseDownEvent
        Dim sColKey As String = ""
        Dim lColType As MidaVan.sgCellKind
        Dim retcode As Integer
        Dim tmpCell As MidaVan.SGCell
        Dim i As MsgBoxResult

        With grdView
            ' Clicks outside any cell are ignored.
            If .MouseRow = -1 Or .MouseCol = -1 Then
                Exit Sub
            ElseIf .MouseCol = 0 And .MouseRow = 0 Then
                'Select All Rows from Upper Left Hand Corner Button
                .Selection.Ranges.RemoveAll()
                ' The top-left corner selects columns 1 to ColCount-1 and rows 1 to RowCount-1,
                ' which leaves out column 0 and the header row.
                .Selection.Ranges.Add(MidaVan.sgRangeType.sgCellRange, 1, 0, .ColCount - 1, .RowCount - 1)
                .Redraw()
                Exit Sub
            Else
                ' The clicked row and column are kept in fields so that DblClick, MouseUp and the
                ' popup menus can use them.
                mlCurRow = .MouseRow
                miCurCol = .MouseCol
            End If
        End With

        ' From here on, any error jumps to L1, which releases the cell reference and ends the
        ' handler.
        On Error GoTo L1
        tmpCell = grdView.CellAt(mlCurRow, miCurCol)
        FirstSelectedCell = tmpCell

        grdView.HitTestEx(e.x, e.y, retcode, sColKey, lColType)
        ' HitTestEx returns the column key under the mouse, which is kept in msColKey.
        msColKey = sColKey

        With grdView
            If mlCurRow < 1 Then
                If Not AllRecordsRetrieved Then
                    If Not WarnedAboutRecords Then
                        ' The flag is set before asking, so this prompt appears only once while
                        ' WarnedAboutRecords stays True.
                        WarnedAboutRecords = True
                        i = safeMsgBox("Not all records have been retrieved. Would you like to get the rest of the records?", MsgBoxStyle.Question + vbYesNo, "Select all Results", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                        ' Any answer other than No or Cancel counts as Yes.
                        If i <> MsgBoxResult.No And i <> MsgBoxResult.Cancel Then i = MsgBoxResult.Yes
                        If i = MsgBoxResult.Yes Then
                            DebugPrint("Yes")
                            GetRecords(True, False, False)
                            On Error Resume Next
                            ' After all records are loaded, the clicked column is selected across
                            ' every data row. Errors from that step are ignored.
                            .CreateRange(MidaVan.sgRangeType.sgColumnRange, miCurCol, 1, miCurCol, .RowCount - 1)
                            Exit Sub
                        Else
                            DebugPrint("No")
                            Exit Sub
                        End If
                    End If
                End If
                With .Columns.At(miCurCol)
                    If grdView.Selection.Ranges.Count > 0 And e.button = 1 Then
                        ' A left click on a header re-sorts only when the first selected range
                        ' starts at this column. An unsorted or descending column gets mode 1, and
                        ' an ascending one gets mode 2.
                        If grdView.Selection.Ranges.Item(1).LeftCol = miCurCol Then
                            If .SortOrder = MidaVan.sgSortOrder.sgSortNone Or .SortOrder = MidaVan.sgSortOrder.sgSortDsc Then
                                SortSet(1, False)
                            Else
                                SortSet(2, False)
                            End If
                        End If
                    End If
                End With
            End If
        End With

        'Right Click Popup Menus
        If e.button = 2 And grdView.Rows.At(mlCurRow).Type = MidaVan.sgRowType.sgRowData Then

            'Show popupColumn if a column Headings is right-clicked
            grdView.Row = mlCurRow
            ' A right click on the header row shows the column menu, with its word-wrap check
            ' taken from the column. Data rows show the row menu only when additional options are
            ' enabled and the menu has items.
            If mlCurRow < 1 Then
                ViewMenu()
                popWordwrap.Checked = grdView.Columns.At(miCurCol).Style.WordWrap
                popupColumn.Show(grdView, e.x, e.y)
            Else
                FillAdditionalOptions()

                If miAdditionalOptions.Enabled Then
                    If popupRow.Items.Count > 0 Then
                        popupRow.Show(grdView, e.x, e.y)
                    End If
                End If
            End If
            Exit Sub
        End If
' The normal path and the error path both end here and release the cell reference.
L1:
        tmpCell = Nothing

    End Sub
#End Region

    Private Sub miView_DropDownOpening(sender As Object, e As EventArgs) Handles miView.DropDownOpening
        ' The View menu state is rebuilt each time its drop-down opens, just as before the column
        ' popup.
        ViewMenu()
    End Sub


#Region "Event MouseUp"
    Private Sub grdView_MouseUpEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_MouseUpEvent) Handles grdView.MouseUpEvent
        With grdView
            'v3211a checks nullity
            If .CurrentCell Is Nothing Then Exit Sub

            ' A cell counts as a link when it has the hand pointer and underlined text. Its Tag is
            ' run if it has one, otherwise its Value. Turning the cell magenta marks it as
            ' clicked.
            If mlCurRow > 0 And .Rows.At(mlCurRow).Type = MidaVan.sgRowType.sgRowData Then
                Dim retcode As Integer
                Dim oCurCell As MidaVan.SGCell = grdView.CurrentCell
                If oCurCell.Style.MousePointer.Equals(MidaVan.sgMousePointer.sgMousePointerHandPoint) = True And oCurCell.Style.Font.Underline Then
                    oCurCell.Style.ForeColor = UpgradeSupport.ColorToUInt(System.Drawing.Color.Magenta)
                    If Len(oCurCell.Tag) > 0 Then
                        retcode = RunAppRequest(Me.Handle.ToInt32, oCurCell.Tag, 1)
                    Else
                        retcode = RunAppRequest(Me.Handle.ToInt32, oCurCell.Value, 1)
                    End If
                    If retcode <= 32 Then
                        ShowShellError(retcode, oCurCell.Value)
                    End If
                End If
            End If
            ' The dashboard is notified after every mouse-up that has a current cell, whether or
            ' not a link was run.
            notifyDashboard()
        End With
    End Sub

#End Region
#Region "Event OnInit"
    Private Sub grdView_OnInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdView.OnInit
        'Grids get refreshed when receiving the this message
        grdView.RedrawEnabled = True
    End Sub
#End Region

#Region "grdRow Events"
    Private Sub grdRow_ColResize(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_ColResizeEvent) Handles grdRow.ColResize
        ' grdRow keeps the same 5-pixel minimum column width as grdView.
        If grdRow.Columns.Item(e.colIndex).Width < 5 Then grdRow.Columns.Item(e.colIndex).Width = 5
    End Sub

#Region "Event DblClick"
    Private Sub grdRow_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdRow.DblClick
        ' A double click on the row grid switches the view to mode "M".
        SetViewMode("M")
    End Sub
#End Region

    Private Sub grdRow_KeyPressEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_KeyPressEvent) Handles grdRow.KeyPressEvent
        ' Key presses and releases in the row grid both notify the dashboard.
        notifyDashboard()
    End Sub

    Private Sub grdRow_KeyUpEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_KeyUpEvent) Handles grdRow.KeyUpEvent
        notifyDashboard()
    End Sub

#Region "Event MouseDown"
    Private Sub grdRow_MouseDownEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_MouseDownEvent) Handles grdRow.MouseDownEvent
        ' For a right click, the additional options are refilled before the dashboard is notified.
        If e.button = 2 Then FillAdditionalOptions()
        notifyDashboard()
    End Sub
#End Region

#Region "Event MouseUp"
    Private Sub grdRow_MouseUpEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_MouseUpEvent) Handles grdRow.MouseUpEvent
        With grdRow

            'v3211a checks nullity
            If .CurrentCell Is Nothing Then Exit Sub

            Dim retcode As Integer
            Dim oCurCell As MidaVan.SGCell = grdRow.CurrentCell
            ' Same link handling as grdView's MouseUp, but every cell is checked, with no row-type
            ' test and no dashboard notification.
            If oCurCell.Style.MousePointer.Equals(MidaVan.sgMousePointer.sgMousePointerHandPoint) = True And oCurCell.Style.Font.Underline Then
                oCurCell.Style.ForeColor = UpgradeSupport.ColorToUInt(System.Drawing.Color.Magenta)
                If Len(oCurCell.Tag) > 0 Then
                    retcode = RunAppRequest(Me.Handle.ToInt32, oCurCell.Tag, 1)
                Else
                    retcode = RunAppRequest(Me.Handle.ToInt32, oCurCell.Value, 1)
                End If
                If retcode <= 32 Then
                    ShowShellError(retcode, oCurCell.Value)
                End If
            End If
        End With
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' The width is measured with TextRenderer and NoPadding in the control's font. textSize starts
    ''' as an empty Size and is passed as the proposed size. The Graphics object is disposed by
    ''' Using, and the width is returned in pixels.
    ''' </summary>
    Private Function TextWidthGDI(ByRef ctl As System.Windows.Forms.Control, ByRef S As String) As Integer
        Dim textSize As System.Drawing.Size
        Using g As System.Drawing.Graphics = ctl.CreateGraphics()
            textSize = TextRenderer.MeasureText(g, S, ctl.Font, textSize, TextFormatFlags.NoPadding)
        End Using
        Return textSize.Width
    End Function
End Class
