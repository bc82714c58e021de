Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports SEQUEL.Common.Utilities
Imports MidaVan

Friend Class frmDrillCT
    Inherits System.Windows.Forms.Form

    ' This form is used for drilling from a Variance table into
    ' the underlying Client Tables

    Dim grdViewHeight As Single
    Dim grdViewWidth As Single
    ''' <summary>
    ''' Must be set before Populate and ExportXLS. Its SEQUELcolumns drive the captions and formats,
    ''' and its ObjectName is the export file name.
    ''' </summary>
    Public tmpViewObj As SEQUEL.Data.SEQUELobject

    ''' <summary>
    ''' Resizes the form so the grid shows its columns and whole rows up to two thirds of the
    ''' working area in each direction. It adds scroll bar room where it has to cut. It reads cell
    ''' positions, so redraw must already be on.
    ''' </summary>
    Private Sub calcOptimalGridSize()
        Dim itrRows As Integer
        Dim sngHeight As Single
        Dim sngMaxHeight As Single
        Dim sngWidth As Single
        Dim sngWidthColumns As Single
        Dim sngMaxWidth As Single
        Dim sngMinWidth As Single
        Dim sngExtras As Single
        Dim sngRowHoriz As Single
        Dim intHorizExtra As Short
        Dim intGroupHt As Short
        Dim intOverlap As Short
        Dim intCols As Short
        Dim sngVisRowHeight As Single
        Dim intRowCut As Short
        Dim sngGridHeaderHt As Single
        Dim intLoop As Short

        ' Row 0 holds the headings, so a RowCount of 1 means no data rows.
        If grdView.RowCount <= 1 Then
            ' Added to catch situation when DB returns table with only one row: the column heading values.
            Call safeMsgBox("There were no records returned from drilling into the cell you chose." & vbNewLine & _
                "If this is unexpected, please contact Fabrikam support.", MsgBoxStyle.Exclamation)
            ' Leaving the grid small makes sense.
            Exit Sub
        End If

        ' Calculate number of rows in the grid.
        itrRows = grdView.RowCount - 1

        ' Must share grid with vertical scroll bar and toolbar group by and filter areas
        ' so default this to under 2/3 of screen height.
        sngMaxHeight = (My.Computer.Screen.WorkingArea.Height * 0.67)

        ' Must share grid with vertical scroll bar and filter visible columns area
        ' so default this to under 2/3 of screen width.
        sngMaxWidth = (My.Computer.Screen.WorkingArea.Width * 0.67)
        sngMinWidth = 100

        ' Find approriate size for window. First find non-grid gadgets width.
        ' because autoresize takes care of window size.
        intHorizExtra = (Me.Height - grdView.Height)
        sngExtras = (Me.Width - grdView.Width)

        ' Find width of the grid columns.
        sngWidthColumns = grdView.Columns.Last.Right

        ' A Right of -1 is treated as screen width and is then capped to the maximum width below.
        If sngWidthColumns = -1 Then
            sngWidthColumns = My.Computer.Screen.WorkingArea.Width
        End If

        ' For example, a working area 1920 wide caps columns at 1286.4. Wider columns also reserve
        ' the height of a horizontal scroll bar.
        If sngWidthColumns > sngMaxWidth Then
            intOverlap = System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight
            sngWidthColumns = sngMaxWidth
        End If
        If sngWidthColumns < sngMinWidth Then
            sngWidthColumns = sngMinWidth
        End If

        ' intOverlap is 0 unless the columns were capped.
        sngVisRowHeight = intOverlap

        If grdView.GroupByBoxVisible Then
            sngVisRowHeight = sngVisRowHeight + grdView.DefaultRowHeight
        End If

        ' Rows must end above the maximum height less any horizontal scroll bar.
        sngGridHeaderHt = sngMaxHeight - intOverlap

        ' Now find visible rows.
        For intLoop = 0 To itrRows
            ' The loop includes heading row 0. sngRowHoriz ends at the bottom of the last row if
            ' every row fits. Otherwise it ends at the top of the first row that does not fit, so
            ' only whole rows show.
            sngRowHoriz = grdView.CellAt(intLoop, 0).Top + grdView.CellAt(intLoop, 0).Height
            If sngRowHoriz > sngGridHeaderHt Then
                sngRowHoriz = grdView.CellAt(intLoop, 0).Top
                ' Cutting rows brings in a vertical scroll bar, so its width and 2 extra height
                ' units are added.
                sngExtras = sngExtras + System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
                intHorizExtra = intHorizExtra + 2
                Exit For
            End If
        Next

        ' Adjust size.
        sngHeight = sngVisRowHeight + sngRowHoriz

        If sngWidthColumns < sngMinWidth Then
            sngWidthColumns = sngMinWidth
        End If

        grdViewHeight = intHorizExtra + sngHeight + 3
        grdViewWidth = sngExtras + sngWidthColumns

        ' Adjust for Group By Box
        If grdView.Groups.Count > 0 Then
            grdViewHeight = grdViewHeight + (intGroupHt * 1.2 * grdView.Groups.Count)
        End If

        grdView.Tag = ""
        ' The Single sizes are converted to integer Height and Width under Option Strict Off.
        Me.Height = grdViewHeight
        Me.Width = grdViewWidth


    End Sub

    Private Function CleanCaption(ByVal sCap As String) As String
        ' Converts line breaks, extra spaces to single spaces, etc.
        Dim sngHt As Single
        Dim intPTWidth As Short
        Dim sColHd As String
        Dim intLoop As Short
        Dim bPrevFound As Boolean

        ' vbCr and vbLf are replaced separately, so a CrLf becomes two spaces, which the loop
        ' below collapses. For example, " " & CrLf & "Week" & CrLf & "Total" gives "Week Total".
        sColHd = Trim(Replace(sCap, vbCr, " "))
        sColHd = Trim(Replace(sColHd, vbLf, " "))

        intLoop = InStr(sColHd, "  ")
        ' One Replace pass can leave doubles (three spaces become two), so it repeats until none
        ' remain.
        While intLoop > 0
            sColHd = Replace(sColHd, "  ", " ") & ""
            intLoop = InStr(sColHd, "  ")
        End While

        CleanCaption = sColHd

    End Function

    ''' <summary>
    ''' Copies only the first selection range as tab-separated text, with a heading line first.
    ''' Lines are joined by line breaks, with none at the end.
    ''' </summary>
    Private Sub CopyWithHeadings()
        ' This sub copies currently selected cells to clipboard

        Dim X As Short
        Dim Y As Short
        Dim miFirstCol As Short
        Dim mitFirstRow As Integer
        Dim miLastCol As Short
        Dim mitLastRow As Integer
        Dim msText As String
        Dim msLine As String


        If grdView.Selection.Ranges.Count > 0 Then

            miFirstCol = grdView.Selection.Ranges.Item(1).LeftCol
            ' A left edge or top edge of 0 or less moves to column or row 1, past the headings. A
            ' right edge of 0 or less means the last column, and a bottom of -1 means the last
            ' row. For example, LeftCol 0 and RightCol -1 on a six-column grid copy columns 1 to
            ' 5.
            If miFirstCol <= 0 Then miFirstCol = 1
            miLastCol = grdView.Selection.Ranges.Item(1).RightCol
            If miLastCol <= 0 Then miLastCol = grdView.ColCount - 1
            mitFirstRow = grdView.Selection.Ranges.Item(1).TopRow
            If mitFirstRow <= 0 Then mitFirstRow = 1
            mitLastRow = grdView.Selection.Ranges.Item(1).BottomRow
            If mitLastRow = -1 Then
                mitLastRow = grdView.RowCount - 1
            End If

            ' First, copy column headings

            For X = miFirstCol To miLastCol
                ' The three-line caption is flattened so a heading does not break the
                ' tab-separated line.
                msLine = CleanCaption(grdView.CellAt(0, X).Text)
                If X = miFirstCol Then
                    msText = msLine
                Else
                    msText = msText & vbTab & msLine
                End If
            Next X

            ' Then copy data

            For Y = mitFirstRow To mitLastRow
                ' Only data rows are copied. Other row types are skipped.
                If grdView.Rows.At(Y).Type = MidaVan.sgRowType.sgRowData Then
                    msText = msText & vbNewLine
                    msLine = Nothing
                    For X = miFirstCol To miLastCol
                        msLine = msLine & grdView.CellAt(Y, X).Text & vbTab
                    Next X
                    ' Drops the trailing tab.
                    msLine = VB.Left(msLine, Len(msLine) - 1)
                    msText = msText & msLine
                End If
            Next Y

            Call CopyToClip(msText)

        End If

    End Sub


    ''' <summary>
    ''' Same ranges and row filter as CopyWithHeadings, but without the heading line. Every row ends
    ''' with a line break, including the last.
    ''' </summary>
    Private Sub EditCopy()
        ' This sub copies currently selected cells to clipboard

        Dim X As Short
        Dim Y As Short
        Dim miFirstCol As Short
        Dim mitFirstRow As Integer
        Dim miLastCol As Short
        Dim mitLastRow As Integer
        Dim msText As String
        Dim msLine As String

        If grdView.Selection.Ranges.Count > 0 Then

            miFirstCol = grdView.Selection.Ranges.Item(1).LeftCol
            If miFirstCol <= 0 Then miFirstCol = 1
            miLastCol = grdView.Selection.Ranges.Item(1).RightCol
            If miLastCol <= 0 Then miLastCol = grdView.ColCount - 1
            mitFirstRow = grdView.Selection.Ranges.Item(1).TopRow
            If mitFirstRow <= 0 Then mitFirstRow = 1
            mitLastRow = grdView.Selection.Ranges.Item(1).BottomRow
            If mitLastRow = -1 Then
                mitLastRow = grdView.RowCount - 1
            End If

            For Y = mitFirstRow To mitLastRow
                If grdView.Rows.At(Y).Type = MidaVan.sgRowType.sgRowData Then
                    msLine = Nothing
                    For X = miFirstCol To miLastCol
                        msLine = msLine & grdView.CellAt(Y, X).Text & vbTab
                    Next X
                    msLine = VB.Left(msLine, Len(msLine) - 1)
                    msText = msText & msLine & vbNewLine
                End If
            Next Y

            Call CopyToClip(msText)

        End If

    End Sub

    Private Sub ExportXLS()

        ' Alert is some <blank> columns were converted to "zero"
        Dim bBlankColsConverted As Boolean

        On Error GoTo ErrHandler

        Dim sFile As String
        Dim iCol As Short
        Dim iRow As Integer

        Dim dlgSaveAs As New SaveFileDialog

        ' Set filter options.
        With dlgSaveAs
            .RestoreDirectory = True
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .Filter = "Microsoft Excel file (*.xls)|*.xls"
            ' tmpViewObj must already be set, because its ObjectName is the suggested file name.
            .FileName = tmpViewObj.ObjectName

            ' Call the Save As dialog box.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If

            sFile = .FileName

            ' The wait cursor is set only after the dialog returns OK, so the cancel exit above
            ' needs no CursorReset.
            CursorWait()
        End With

        ' Before Export, need to change all blank data cells to zero cells.

        With grdView
            ' Column 0 is the heading column, so data columns start at 1.
            For iCol = 1 To .ColCount - 1
                If Not .Columns.At(iCol).DataType = 8 And _
                 Not .Columns.At(iCol).DataType = 7 Then
                    ' Not Date or Logic column
                    For iRow = 1 To .RowCount - 1
                        If .Rows.At(iRow).Type = MidaVan.sgRowType.sgRowData Then
                            ' It's a data row
                            If Len(Trim(.CellAt(iRow, iCol).Value)) = 0 Then
                                ' Blank cells set to 0 here are not put back after the export.
                                ' Only cells tagged "n/a" are restored.
                                .CellAt(iRow, iCol).Value = 0
                            End If
                            If .CellAt(iRow, iCol).Text = "n/a" Then
                                ' Change value, set flag, and save Tag value.
                                .CellAt(iRow, iCol).Value = 0
                                ' The Tag keeps the original text so the loop after ExportData can
                                ' restore it.
                                .CellAt(iRow, iCol).Tag = "n/a"
                                bBlankColsConverted = True
                            End If
                        End If
                    Next
                End If
            Next
        End With
        ' The flags are combined with +, which acts as Or only while each flag appears once.
        grdView.ExportData(sFile, sgDataFormat.sgExportExcelXXSpreadsheet, sgExportFlag.sgExportPictures + sgExportFlag.sgExportRadios + sgExportFlag.sgExportDates, "", "")

        With grdView
            ' The restore pass also visits date and logical columns, but only cells tagged "n/a"
            ' change.
            If bBlankColsConverted Then
                ' There were some columns with blank data that were converted.
                ' Undo that conversion.
                For iCol = 1 To .ColCount - 1
                    For iRow = 1 To .RowCount - 1
                        If .Rows.At(iRow).Type = MidaVan.sgRowType.sgRowData Then
                            ' It's a data row
                            If .CellAt(iRow, iCol).Tag = "n/a" Then
                                .CellAt(iRow, iCol).Value = "n/a"
                                .CellAt(iRow, iCol).Tag = ""
                            End If
                        End If
                    Next
                Next
            End If
        End With
        CursorReset(False)
        Exit Sub


ErrHandler:
        ' Errors of 32000 and above end the export without a message. Error 53 resumes at the next
        ' statement. Every other error is shown. The cursor is reset in all cases.
        If Err.Number <> 0 And Err.Number < 32000 Then
            Select Case Err.Number
                Case 53
                    Resume Next
            End Select
            Call safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If
        If bBlankColsConverted Then
            For iCol = 1 To grdView.ColCount - 1
                For iRow = 1 To grdView.RowCount - 1
                    If grdView.Rows.At(iRow).Type = MidaVan.sgRowType.sgRowData Then
                        If grdView.CellAt(iRow, iCol).Tag = "n/a" Then
                            grdView.CellAt(iRow, iCol).Value = "n/a"
                            grdView.CellAt(iRow, iCol).Tag = ""
                        End If
                    End If
                Next
            Next
        End If
        CursorReset(False)

    End Sub

    ''' <summary>
    ''' Uses the form's help keyword, which the designer sets to "1".
    ''' </summary>
    Private Sub HelpContents()
        ShowHelp(HelpProvider1.GetHelpKeyword(Me))
    End Sub


    Private Sub FileExit()
        Me.Close()
    End Sub

    Public Function LayoutChooser() As String
        ' Returns the current layout file in this order:
        '
        ' 1) User defined default (DFTFormatLayout.xml
        ' 2) SQLEXEC default (SQLEXECLayout.xml)
        ' 3) No layout XML

        Dim sFilename As String

        sFilename = ""

        ' The user default in the app data folder takes priority over the temp cache.
        Dim sFileAndPath As String = GetAppDataPath() & "\DftFormatLayout.xml"
        Dim sDftFormat As String = GetStringFromFile(sFileAndPath)
        ' GetStringFromFile reports failure by returning the string "ERROR", not by raising, so
        ' each read is compared to it.
        If sDftFormat <> "ERROR" Then
            ' We have the user defined, default layout string from previous run.
            Call DebugPrint("LayoutChooser - user defined default: " & sFileAndPath)
            sFilename = sFileAndPath
        Else
            ' We have an SQLEXEC layout from the last layout run.
            sDftFormat = GetStringFromFile(GetTempDir() & "SQLExecLayout.xml")
            If sDftFormat <> "ERROR" Then
                ' GetTempDir is joined with no separator, so it must return a trailing backslash.
                sFileAndPath = GetTempDir() & "SQLExecLayout.xml"
                Call DebugPrint("LayoutChooser - SQLEXEC cache: " & sFileAndPath)
                sFilename = sFileAndPath
            End If
        End If

        ' Returns an empty string when neither file can be read.
        LayoutChooser = sFilename
    End Function

    Public Sub LayoutLoadGeneric()
        ' Loads the grid layout from the XML file returned by LayoutChooser.

        Dim sLayoutString As String
        Dim sFilename As String
        Dim iBarLoc As Integer
        Dim sSPS As String

        sFilename = LayoutChooser()

        Call DebugPrint("LayoutLoadGeneric: using XML file: " & sFilename)
        sLayoutString = GetStringFromFile(sFilename)
        If sLayoutString <> "ERROR" Then
            ' Allow for cases where the layout XML file was saved from a "very
            ' small" window, tries to reload the grid add lofs of rows.
            With grdView
                ' Groups and conditional formats are cleared so none from the current grid carry
                ' into the loaded layout.
                .Groups.RemoveAll()
                .CellStyleConditions.RemoveAll()

                sLayoutString = SharpGridXMLCleaner(sLayoutString, True, "VPTest", False)
                ' The handler is set only after the cleaner runs, so an error in
                ' SharpGridXMLCleaner goes to the caller.
                On Error GoTo ErrorHandler


                ' Check if file was written with v4/SG2 PageHeader text (starts with "|PHdr=")
                ' A blank string is OK - probably because the <blank> replace character is the same as the regular separator character.
                iBarLoc = InStr(1, sLayoutString, "|PHdr=", CompareMethod.Text)
                If iBarLoc > 0 Then
                    ' Retrieve page header text from the XML string.
                    ' Must do this here, before raw XML string is "cleaned" of conditional formatting
                    ' references to columns that do not make it to the grid.
                    sSPS = Mid(sLayoutString, iBarLoc)
                    ' Everything from the marker onward is page-header data. The layout given to
                    ' LoadLayoutString stops just before it.
                    sLayoutString = Microsoft.VisualBasic.Left(sLayoutString, iBarLoc - 1)
                Else
                    ' No page header XML string.
                End If


                ' Sometimes this next statement fails in ActiveX ver of SG3
                .LoadLayoutString(sLayoutString, MidaVan.sgLayoutFormat.sgXML)

                ' sSPS is Nothing when no marker was found.
                sSPS = SharpGridPrintSettings("GET", grdView, sSPS)

                ' The problem trying to load the SG3 ActiveX PageHeader string (sSPS) is the decimal point.
                ' So, store the print settings SG3 string (sSPS) and apply after the recordset is attached.

                .Rows.RemoveAll(False)

            End With

        End If

        ' Reached only without an error. A failed load jumps past these two settings.
        grdView.CellTips = MidaVan.sgCellTip.sgCellTipFull
        grdView.CellTipsDelay = 500

        Exit Sub

ErrorHandler:

        ' The error is logged with the full layout string and is not raised.
        Call DebugPrint("frmDrillCT_LayoutLoadGeneric error: " & Err.Number & " " & Err.Description & VB.ControlChars.Cr & sLayoutString)

    End Sub

    ''' <summary>
    ''' Opens sSQL against the folder holding sFile. It tries Jet's dBase III driver first and the
    ''' Visual FoxPro provider second. It returns Nothing, after a message, when both fail.
    ''' </summary>
    Public Function OpenRecordset(ByVal sSQL As String, ByVal sFile As String, Optional ByRef CursorType As CursorTypeEnum = ADODB.CursorTypeEnum.adOpenKeyset, Optional ByRef LockType As LockTypeEnum = ADODB.LockTypeEnum.adLockOptimistic, Optional ByRef Options As CommandTypeEnum = ADODB.CommandTypeEnum.adCmdText) As Recordset

        Dim sPath As String
        Dim New_cnADOX As ADODB.Connection
        Dim rs As ADODB.Recordset

        Dim sTxt As String
        Try
            ' First try the OLEDB Provider reading a dBase III file.
            sPath = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & z_GetPath(sFile) & ";Extended Properties=dBase III;Persist Security Info=False"
            New_cnADOX = New ADODB.Connection
            New_cnADOX.ConnectionString = sPath
            ' 3 is adUseClient. A client-side cursor makes RecordCount return the real count
            ' logged below.
            New_cnADOX.CursorLocation = 3
            New_cnADOX.Open()
            rs = New ADODB.Recordset
            rs.Open(sSQL, New_cnADOX, CursorType, LockType, Options)

            OpenRecordset = rs
            sTxt = "frmDrillCT_OpenRecordset " & CStr(rs.RecordCount) & " records selected."
            Call DebugPrint(sTxt)

        Catch ex As Exception
            ' Error: probaly a VFP table.
            If Not New_cnADOX Is Nothing AndAlso New_cnADOX.State <> ADODB.ObjectStateEnum.adStateClosed Then New_cnADOX.Close()
            sTxt = "frmDrillCT_OpenRecordset Jet OLEDB error: " & ex.Message.ToString & vbNewLine & _
                Space(15) & "SQL=" & sSQL
            Call DebugPrint(sTxt)

            ' Try the VFP data provider
            Try
                ' Necessary for VFP tables to avoid "SET DATABASE not specified" message.
                sPath = "Provider=VFPOLEDB.1;" & "Data Source=" & z_GetPath(sFile) & ";Password=;Collating Sequence=MACHINE"
                New_cnADOX = New ADODB.Connection
                New_cnADOX.ConnectionString = sPath
                New_cnADOX.CursorLocation = 3
                New_cnADOX.Open()
                rs = New ADODB.Recordset
                rs.Open(sSQL, New_cnADOX, CursorType, LockType, Options)

                OpenRecordset = rs
                sTxt = "frmDrillCT_OpenRecordset " & CStr(rs.RecordCount) & " records selected."
                Call DebugPrint(sTxt)

            Catch ex2 As Exception

                ' Only the second failure reaches the user. The Jet failure is only logged.
                sTxt = "There was a problem trying to drill into this cell." & vbNewLine & ex2.Message.ToString
                Call safeMsgBox(sTxt, MsgBoxStyle.Exclamation)

                sTxt = "frmDrillCT_OpenRecordset VFP OLEDB error: " & ex2.Message.ToString & vbNewLine & _
                    Space(15) & "SQL=" & sSQL
                Call DebugPrint(sTxt)

                If Not New_cnADOX Is Nothing AndAlso New_cnADOX.State <> ADODB.ObjectStateEnum.adStateClosed Then New_cnADOX.Close()
                OpenRecordset = Nothing
            End Try
        End Try

    End Function

    Public Sub Populate(ByVal sSQL As String, ByVal sFile As String)

        ' Change colum heading from datalgic names (i.e. pd_nbr_1) to dirty naming
        ' (i.e. Week Ending Date for Hours Summary Data).

        Dim sColumnNum As Short
        Dim sTitle As String
        Dim sDispStr As String
        Dim bAnyFound As Boolean
        Dim sFormatStr As String
        Dim miHorizExtra As Short
        Dim miVertExtra As Short
        Dim miHeight As Short
        Dim sngMaxHeight As Single
        Dim sngWidth As Single
        Dim sngWidthColumns As Single
        Dim sngMaxWidth As Single
        Dim sngMinWidth As Single
        Dim sngExtras As Single
        Dim sngGridRow0 As Single
        Dim miOverlap As Short
        Dim miGroupHt As Short
        Dim miCols As Short
        Dim sngVisRowHeight As Single
        Dim miRowCut As Short
        Dim sngGridHeaderHt As Single
        Dim i As Integer

        Dim sngWidth1 As Single
        Dim rptColDef As SEQUEL.Data.SEQUELcolumn

        Dim rsLook As New ADODB.Recordset

        ' The layout loads before the data is bound. LayoutLoadGeneric removes the rows it brings
        ' in, and the captions below overwrite those from the layout.
        Call LayoutLoadGeneric()

        With grdView
            .RedrawEnabled = False
            ' Set the "ColumnClickSort" property to "True" so the user can click on the column headings to re-sort grid rows.
            .ColumnClickSort = True

            ' When both providers fail, the user has already seen a message. DataSource is then
            ' left unchanged, and captions are still applied.
            rsLook = OpenRecordset(sSQL, sFile)

            If Not rsLook Is Nothing Then
                .DataSource = rsLook
            End If

            sColumnNum = 0
            ' Init column number to zero...
            Try
                For Each rptColDef In tmpViewObj.SEQUELcolumns
                    If rptColDef.ColumnIOAttribute <> SEQUEL.Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                        ' Do not populate a column on the new Grid if the report definition uses this column to create a Columns reference.
                        sColumnNum = sColumnNum + 1

                        bAnyFound = False

                        If VB.Len(Trim(rptColDef.ColumnHeading1)) > 0 Then
                            sTitle = rptColDef.ColumnHeading1
                            bAnyFound = True
                        Else
                            ' Place a space here to ensure all column headings are the same height.
                            sTitle = " "
                        End If

                        If VB.Len(Trim(rptColDef.ColumnHeading2)) > 0 Then
                            sTitle = sTitle & vbCrLf & rptColDef.ColumnHeading2
                            bAnyFound = True
                        Else
                            ' A missing heading is prepended as an empty line, not appended, so
                            ' every caption has exactly three lines with its text at the bottom.
                            ' For example, headings "Week", "", "Total" give the lines "", "Week",
                            ' "Total".
                            sTitle = vbCrLf & sTitle
                        End If

                        If VB.Len(Trim(rptColDef.ColumnHeading3)) > 0 Then
                            sTitle = sTitle & vbCrLf & rptColDef.ColumnHeading3
                            bAnyFound = True
                        Else
                            sTitle = vbCrLf & sTitle
                        End If

                        If Not bAnyFound Then
                            ' No heading is entered so we;ll use the column name.
                            sTitle = " " & vbCrLf & " " & vbCrLf & rptColDef.ColumnDisplayName

                        End If

                        Select Case rptColDef.ColumnType
                            Case 1, 2, 3, 4
                                ' Set the data format of the column's cells for these column types.
                                sFormatStr = SharpGridDataFormat(rptColDef)

                                ' Row 0 holds the captions, so formats start at row 1.
                                For i = 1 To .Rows.Count - 1
                                    .CellAt(i, sColumnNum).Style.Format = sFormatStr
                                Next
                        End Select

                        .Columns.At(sColumnNum).Caption = sTitle
                    End If
                Next
            Catch ex As Exception
                ' A failure on one column also leaves every later column without its caption and
                ' format. It is only logged.
                Call DebugPrint("frmDrillCT_Populate error: " & ex.Message.ToString)
            End Try

        End With
        ' TextHeight and TextWidth measure with the form's font, so the form takes the grid
        ' heading font first.
        Me.Font = cvtFont(grdView.Styles.Item("Heading").Font)
        grdView.Rows.At(0).AutoSize()

        ' This is the height of three stacked lines plus 10%, to fit the three-line captions. For
        ' example, a measured 42 gives 46.
        miHeight = UpgradeSupport.TextHeight(Me, "A" & vbCr & "y" & vbCr & "E") * 1.1
        If grdView.Rows.At(0).Height < miHeight Then
            grdView.Rows.At(0).Height = miHeight
        End If

        grdView.AutoSizeColumns(1, grdView.ColCount)

        SizeGridHeadings()

        If grdView.RowCount > 0 Then
            grdView.AutoSizeRows(1, grdView.Rows.Count - 1)
        End If

        ' Redraw is re-enabled before calcOptimalGridSize, which measures cell positions.
        grdView.RedrawEnabled = True

        calcOptimalGridSize()

    End Sub

    Private Function SharpGridDataFormat(ByRef sqlCol As SEQUEL.Data.SEQUELcolumn) As String
        ' Determine the number of decimals in this numeric column, then create sFormat
        ' which is the SharpGrid1 data format for this column.
        ' ** Must be formatted same way all the time to get proper sort order.
        Dim sFormat As String
        Dim sFormatStr As String
        Dim sEditCode As String
        Dim sEditWord As String
        Dim sNumericFormat As String
        Dim iLoop1 As Short
        Dim iLoop2 As Short
        Dim iDec3 As Short
        Dim sTempName As String
        Dim sTempText As String
        Dim sAllEditCodes As String
        Dim sAllEditWords As String

        sFormatStr = ""

        With sqlCol
            sEditWord = Trim(.ColumnEditWord)
            If Len(sEditWord) > 0 Then
                ' Has an Edit-Word, determine # of Decimals from mask.
                sEditWord = Replace(sEditWord, " ", "#")
                sEditWord = Replace(sEditWord, "&", " ") & ""
                If Microsoft.VisualBasic.Left(sEditWord, 1) = "'" Or Microsoft.VisualBasic.Left(sEditWord, 1) = """" Then
                    ' Comma and period in Edit Words means swap these commas & decimal points.
                    If Len(sEditWord) >= 2 Then
                        sEditWord = Mid(sEditWord, 2)
                    Else
                        sEditWord = ""
                    End If
                End If
                If Microsoft.VisualBasic.Right(sEditWord, 1) = "'" Or Microsoft.VisualBasic.Right(sEditWord, 1) = """" Then
                    If Len(sEditWord) >= 2 Then sEditWord = Microsoft.VisualBasic.Left(sEditWord, Len(sEditWord) - 1)
                End If

                ' Set the format to be the Edit Word value.
                sFormatStr = sEditWord
            Else
                ' Has an Edit-Code.
                sEditCode = .ColumnEditCode
                If .ColumnType = SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                    ' Logical columns always use the general format.
                    sFormatStr = "General"
                Else
                    ' A blank edit code with no edit word is treated as "J". sEditWord is always
                    ' empty in this branch.
                    If sEditCode = " " And Len(sEditWord) = 0 Then
                        sEditCode = "J"
                    End If
                    Select Case sEditCode
                        Case "X"
                            ' Fixed Binary Numeric Field (FixInt) as a date.
                            ' Format will go like this: ("00000026;00000026 ")
                            sFormatStr = New String("0", .ColumnDataLength) & _
                                                        " ;" & New String("0", .ColumnDataLength) & " "
                        Case "Y"
                            ' Date/DateTime # Fixed Binary Numeric Field (DateInt) as a date.
                            Select Case .ColumnDataLength
                                Case 6
                                    sFormatStr = "##/##/##"
                                Case 8
                                    sFormatStr = "##/##/####"
                                Case Else
                                    sFormatStr = "General"
                            End Select
                        Case "W"
                            ' Data/Time # Fixed Binary Numeric Field (DateInt) as a date.
                            Select Case .ColumnDataLength
                                Case 5
                                    sFormatStr = "##/###"
                                Case 6
                                    sFormatStr = "####/##"
                                Case 7
                                    sFormatStr = "####/###"
                                Case 8
                                    sFormatStr = "####/##/##"
                                Case Else
                                    sFormatStr = "General"
                            End Select
                        Case "Z"
                            ' Numerix Numeric Field (DateInt) as a date.
                            sFormatStr = New String("#", .ColumnDataLength) & " " & _
                                                        ";" & New String("#", .ColumnDataLength) & " "
                        Case "1", "J", "N", "A"
                            ' Integer; Integer with negative at end
                            '    - A is for a packed VPC Int with blanks
                            If .ColumnDataPrecision > 0 Then
                                ' Precision 2 gives "#,###.00" and precision 0 gives "#,##0".
                                sFormat = "#,###." & New String("0", .ColumnDataPrecision)
                            Else
                                sFormat = "#,##0"
                            End If
                        Case "2", "K", "O", "B"
                            ' Real; Real with negative at end
                            sFormat = "#,###"
                            If .ColumnDataPrecision > 0 Then
                                sFormat = sFormat & "." & New String("0", .ColumnDataPrecision)
                            End If
                        Case "3", "L", "P", "C"
                            ' Signed Integer; Signed Integer with negative at end
                            If .ColumnDataPrecision > 0 Then
                                ' Length 7 with precision 2 gives "#####.00". Length 5 with
                                ' precision 0 gives "####0".
                                sFormat = New String("#", .ColumnDataLength - .ColumnDataPrecision) & _
                                                "." & New String("0", .ColumnDataPrecision)
                            Else
                                sFormat = New String("#", .ColumnDataLength - (.ColumnDataPrecision + 1)) & "0"
                            End If
                        Case "4", "M", "Q", "D", " ", vbNullString
                            ' Space filler Integer instead of a leading zero; Integer w/ space inst of zero w/ neg at end
                            ' Place "#"-signs to the left, length minus place for the decimal point & precision places.
                            sFormat = New String("#", .ColumnDataLength - .ColumnDataPrecision)
                            If .ColumnDataPrecision > 0 Then
                                ' Data Precision 1 or greater add the decimal point and the precision 0's to the right of the decimal point.
                                sFormat = sFormat & "." & New String("0", .ColumnDataPrecision)
                            End If
                        Case Else
                            ' The rest are all the character & date formats
                            sFormatStr = "General"
                    End Select

                    ' The currency symbol goes only on sFormat, so it appears only in the numeric
                    ' formats built from it below.
                    If Len(Trim(.ColumnEditCurSym)) > 0 Then
                        sFormat = .ColumnEditCurSym & sFormat
                    End If

                    ' This tests the original ColumnEditCode. A blank code still lands in the " "
                    ' case of the J group, which gives the same result as the "J" substitution
                    ' above. The case picks the negative section: "1" gives "#,##0 ;#,##0 ", "J"
                    ' gives "#,##0 ;#,##0-", "A" gives "#,##0  ;#,##0CR", and "N" gives a single
                    ' section. X, Y, W, Z and the general cases have no entry here and keep the
                    ' format set above.
                    Select Case .ColumnEditCode
                        Case "1", "2", "3", "4"
                            If Not .ColumnType = SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                                ' If on a logical column, the general format is already chosen.
                                sFormatStr = sFormat & " " & _
                                    ";" & sFormat & " "
                            End If
                        Case "A", "B", "C", "D"
                            If Not .ColumnType = SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                                ' If on a logical column, the general format is already chosen.
                                sFormatStr = sFormat & "  " & _
                                                ";" & sFormat & "\C\R"
                            End If
                        Case "J", "K", "L", "M", " ", vbNullString
                            If Not .ColumnType = SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                                ' If on a logical column, the general format is already chosen.
                                sFormatStr = sFormat & " " & _
                                                ";" & sFormat & "-"
                            End If
                        Case "N", "O", "P", "Q"
                            sFormatStr = sFormat
                    End Select
                End If
            End If
        End With
        Return sFormatStr

    End Function


    Private Sub SizeGridHeadings()
        ' This sub expands column widths if the captions are longer than the
        ' average width ("W") letter. Called from Populate.

        Dim intColumn As Integer
        Dim X As Integer
        Dim sMLChars() As String
        Dim intMaxPixels As Short
        Dim intPixels As Integer
        Dim sString As String
        ' An error on one column is skipped, and the loop continues.
        On Error Resume Next


        Me.Font = cvtFont(grdView.Styles.Item("Heading").Font)

        With grdView

            For intColumn = 1 To .ColCount - 1
                intMaxPixels = 0
                If (IsDBNull(.Columns.Item(intColumn).Caption) _
                 Or VB.Len(.Columns.Item(intColumn).Caption) = 0) Then
                    ' for Blank captions
                    intPixels = UpgradeSupport.TextWidth(Me, "W")
                    If intPixels > intMaxPixels Then
                        intMaxPixels = intPixels
                    End If
                Else
                    sMLChars = VB.Split(.Columns.Item(intColumn).Caption, vbCr)
                    For X = 0 To UBound(sMLChars)
                        ' The extra "W" pads the measured width by one wide character.
                        sString = Trim(sMLChars(X)) & "W"
                        intPixels = UpgradeSupport.TextWidth(Me, sString)
                        If intPixels > intMaxPixels Then
                            intMaxPixels = intPixels
                        End If
                    Next
                End If
                ' Only widens a column, never narrows it.
                If intMaxPixels > .Columns.Item(intColumn).Width Then
                    .Columns.Item(intColumn).Width = intMaxPixels
                End If
            Next
        End With

    End Sub


    Friend Sub loadForm()

        With grdView
            .AllowAddNew = False
            .AllowDelete = False
            .AllowEdit = False

            .ScrollBars = MidaVan.sgScrollBar.sgScrollBarsBoth
            .UserDragging = MidaVan.sgUserRowColDrag.sgBoth
            .DataMode = MidaVan.sgDataMode.sgdmData

            .HeadingWordWrap = True
            .AutoResize = MidaVan.sgAutoResize.sgAutoResizeAll

            .AutoResizeHeadings = True

            .GroupByBoxVisible = False
            .GroupByBoxText = "Drag a column header here to group by that column..."

            ' Set the "ColumnClickSort" property to "True" so the user can click on the column headings to re-sort grid rows.
            .ColumnClickSort = True

            ' Setup cell tips.
            .CellTips = MidaVan.sgCellTip.sgCellTipFull
            .CellTipsDelay = 500

            ' Show truncated grid column values via cell tips instead of scroll bar tips.
            .ScrollBarTips = CType(2, MidaVan.sgScrollTip)


            .Col = .LeftCol
            ' Default changed to easily keep heading and first column in sync.

            .HeadingColCount = 1

            ' Column 0, set by HeadingColCount above, is a heading column. That is why the copy,
            ' export and sizing loops start at column 1.
            .SelectionMode = CType(5, MidaVan.sgSelectionMode)
            .MultiSelect = MidaVan.sgMultiSelect.sgMultiExtended
            .UserHiding = MidaVan.sgUserRowColHide.sgUserHideNone
            .FitLastColumn = True
        End With
    End Sub

    Public Function z_GetPath(ByVal sFile As String) As String

        Dim i As Short

        ' Keeps everything up to and including the last backslash. A name without a backslash is
        ' returned unchanged.
        i = VB.InStrRev(sFile, "\")
        If i > 0 Then
            sFile = VB.Left(sFile, i)
        End If
        z_GetPath = sFile

    End Function

    Private Function cvtFont(ByVal inFont As stdole.IFontDisp) As System.Drawing.Font
        Dim outStyle As System.Drawing.FontStyle

        If inFont.Italic = True Then
            ' + acts as Or here because each style flag is distinct and added at most once.
            outStyle = outStyle + System.Drawing.FontStyle.Italic
        End If

        If inFont.Bold = True Then
            outStyle = outStyle + System.Drawing.FontStyle.Bold
        End If

        If inFont.Strikethrough = True Then
            outStyle = outStyle + System.Drawing.FontStyle.Strikeout
        End If

        If inFont.Underline = True Then
            outStyle = outStyle + System.Drawing.FontStyle.Underline
        End If

        Return New Drawing.Font(inFont.Name, Convert.ToSingle(inFont.Size), outStyle)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Handle Functions keys
        If keyData = Keys.F1 Then
            Dim sHelpKey As String
            ' F1 opens the focused control's keyword, falling back to the form's keyword. The
            ' designer turns off HelpProvider's own help for the form, and returning True stops
            ' further handling of the key.
            sHelpKey = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If sHelpKey Is Nothing OrElse sHelpKey.Trim().Length = 0 Then
                sHelpKey = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(sHelpKey)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub miExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miExit.Click
        FileExit()
    End Sub

    Private Sub miExportXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miExportXLS.Click
        ExportXLS()
    End Sub

    Private Sub miCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCopy.Click
        EditCopy()
    End Sub

    Private Sub miCopyWithHeadings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCopyWithHeadings.Click
        CopyWithHeadings()
    End Sub

    Private Sub miContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miContents.Click
        HelpContents()
    End Sub
End Class
