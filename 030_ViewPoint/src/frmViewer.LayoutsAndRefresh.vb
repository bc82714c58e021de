Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Text
Imports ViewPointWinProgessDialog
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Common

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements DrillDown.IRegroupGrid, IFrmViewer, IGraphDataSource


    ''' <summary>
    ''' Configures the layout of the grid.
    ''' </summary>
    ''' <remarks>this sub causes the properties dialog box to be displayed. it 
    ''' then saves or applies as requested. deletes any temp layout files.</remarks>
    Private Sub LayoutConfigure()

        ' The temporary layout path is the same one LayoutRevert reads. It is written before the
        ' dialog opens and deleted after it closes, so a revert can only find it while the dialog
        ' is showing.
        Dim wLayout As String = ""

        'Output the initial grid layout
        wLayout = GetTempDir() & tmpViewObj.ObjectName & "_layout.xml"
        ' Snapshot the current grid layout before any change so that LayoutRevert can restore it
        ' from inside the configuration dialog.
        WriteStringToFile(grdView.GetLayoutString(MidaVan.sgLayoutFormat.sgXML), wLayout)
        'display the view configuration dialog box
        With frmViewerCfg
            ' The dialog needs a reference back to this viewer so that it can apply or revert the
            ' layout here.
            .myFrmViewer = Me
            .bFromOptions = False
            .ShowDialog(Me)
            ' ShowDialog does not dispose the form when it closes, so it is disposed explicitly
            ' here.
            .Dispose()
        End With
        'cleanup temp files
        DeleteFile(wLayout)
    End Sub


    ''' <summary>
    ''' Restores viewer grid layout.
    ''' </summary>
    ''' <returns>returns true if successful, false if not</returns>
    ''' <remarks>1. reload from the view's layout file.
    ''' 2. reload from the original selected layout, if any, or else the (new) default
    ''' </remarks>
    Private Function LayoutLoad() As Boolean

        Dim intPosG As Integer
        Dim layoutfile As String = ""
        Dim SharpGridXML As String = ""
        Dim sPrintSettings As String = ""

        ' A restore level above zero is set by refreshData when records were already shown. The
        ' current layout is kept, and only the heading height and group totals are rebuilt.
        If miRestoreLevel > 0 Then
            SizeHeadingRow()
            LayoutLoad = True
            GetGroupTotal()
            Exit Function
        End If

        On Error GoTo ErrorHandler
        LayoutLoad = False
        '
        'get view object layout
        'get the stored layout stuff from the grid
        tmpViewObj.LoadDisplayXML()
        layoutfile = tmpViewObj.DisplayDefFile
        SharpGridXML = GetStringFromFile(layoutfile)
        ' GetStringFromFile returns the text "ERROR" when the file cannot be read. Only a
        ' regrouped view with override XML retries, using a fresh object built for the same
        ' system, library and name.
        If SharpGridXML = "ERROR" And mbRegroupView And Len(msOverrideXML) > 0 Then
            Dim myObject As SEQUELobject = CreateSEQUELobject(tmpViewObj.ObjectSystem, tmpViewObj.ObjectLibrary, tmpViewObj.ObjectName, tmpViewObj)
            If myObject IsNot Nothing Then
                With myObject
                    .LoadDisplayXML()
                    layoutfile = .DisplayDefFile
                    SharpGridXML = GetStringFromFile(layoutfile)
                    'Dispose this temp, untracked object
                    .SEQUELconnection.SEQUELobjects.Remove(.ObjectID)

                End With
                myObject = Nothing
            End If

        End If
        If SharpGridXML <> "ERROR" Then
            DebugPrint("frmViewer_LayoutLoad b4 SharpGridXMLCleaner")
            SharpGridXML = SharpGridXMLCleaner(SharpGridXML, , tmpViewObj.ObjectName)
            'remove/save print settings, if any, from XML definition
            intPosG = InStr(1, SharpGridXML, "|PHdr=", Microsoft.VisualBasic.CompareMethod.Text)
            ' Print settings are stored after a "|PHdr=" marker appended to the layout XML. They
            ' are split off first because LoadLayoutString only accepts the XML. For example, with
            ' "<x/>|PHdr=..." the marker is at position 5, and Left(...,4) keeps "<x/>".
            If intPosG > 0 Then
                sPrintSettings = Mid(SharpGridXML, intPosG)
                SharpGridXML = Microsoft.VisualBasic.Left(SharpGridXML, intPosG - 1)
            End If

            SharpGridXML = UpdateSharpGridXML(SharpGridXML, tmpViewObj)

            DebugPrint("frmViewer_LayoutLoad b4 LoadLayoutString")
            grdView.LoadLayoutString(SharpGridXML, MidaVan.sgLayoutFormat.sgXML)
            AddSubtotalsDefaultStyle(grdView)

            'load print settings from XML, default if none saved
            DebugPrint("frmViewer_LayoutLoad b4 SharpGridPrintSettings")
            sPrintSettings = SharpGridPrintSettings("GET", grdView, sPrintSettings)
            ' Rows loaded along with the layout are dropped, because data comes only from
            ' retrieval.
            grdView.Rows.RemoveAll()


            ' A saved layout is used only when its columns still match the view's columns.
            ' Otherwise the same file is passed as sLayout, so it is reloaded through the generic
            ' path instead of a chosen layout.
            If LayoutLoadValid() Then
                DebugPrint("Saved View layout loaded successfully - use saved column sizes")
                SizeHeadingRow()

                mbFullXMLLoaded = True

                SizeColumnHeadings()
                SortChecker()
                LayoutLoad = True
            Else
                LayoutLoad = False
                LayoutLoadGeneric(, layoutfile)
            End If
        Else
            'get a generic layout file    
            LayoutLoadGeneric()
        End If


        'sometimes the grid will be laid out with rows two or more transactions high.
        'we need the SelectionMode to be something other than sgSelectionCell
        'which is good anyway since myGrid only allows one cell at a time
        'to be selected, and then only from row select.
        grdView.SelectionMode = MidaVan.sgSelectionMode.sgRowsHighlight

        'sometimes the grid will be laid out with rows two or more transactions high.
        'we need the MultiSelect to be turned on
        'the multiple selected rows will then be consolidated into one row
        grdView.MultiSelect = MidaVan.sgMultiSelect.sgSimpleSelect

        'establish group colors
        GetGroupTotal()

        UpdateRowLayout()

        'make sure the grid is empty:
        grdView.Rows.RemoveAll()

        ' Exit here so that a successful load does not fall into the error handler.
        Exit Function
' Any error falls back to the chosen generic layout, and the grid is made read-only.
ErrorHandler:
        DebugPrint("frmViewer_LayoutLoad error: " & Err.Number & " " & Err.Description)
        GetGroupTotal()

        LayoutLoad = False
        LayoutLoadGeneric()

        grdView.AllowAddNew = False
        grdView.AllowDelete = False
        grdView.AllowEdit = False

        UpdateRowLayout()

    End Function


    ''' <summary>
    ''' Configures the controls in the viewer grid with default values.
    ''' </summary>
    ''' <param name="bRefreshData">triggers a refresh of the data</param>
    ''' <param name="sLayout">a file to be used to configure the layout, if not supplied, one is "chosen"</param>
    ''' <remarks>no value for the optional parameter indicates a file to 
    ''' be selected based on the view's file and member (if any), and on the view's
    ''' column names.  if the specific layout can be determined, that file is used
    ''' otherwise, the "generic" file is used.
    ''' </remarks>
    Public Sub LayoutLoadGeneric(Optional ByVal bRefreshData As Boolean = False, Optional ByVal sLayout As String = "Other") Implements IFrmViewer.LayoutLoadGeneric

        Dim layoutfile As String = ""
        Dim wXMLString As String = ""
        Dim iCol As Short
        Dim intPosG As Integer
        Dim sPrintSettings As String = ""

        ' The value "Other" means that no file was given, so LayoutChooser picks one.
        If sLayout <> "Other" Then
            layoutfile = sLayout
        Else
            layoutfile = LayoutChooser()
        End If

        'remove the default sort
        SortClear()

        DebugPrint("frmViewer_LayoutLoadGeneric: using XML file: " & layoutfile)

        wXMLString = GetStringFromFile(layoutfile)

        If wXMLString <> "ERROR" Then
            With grdView
                ' Groups and conditional styles from the previous layout are removed so that they
                ' do not merge with the new one.
                .Groups.RemoveAll()
                .CellStyleConditions.RemoveAll()
            End With
            wXMLString = SharpGridXMLCleaner(wXMLString, True, tmpViewObj.ObjectName, mbRegroupView)
            ' The error handler is set only after the XML is cleaned. Errors raised before this
            ' line are not handled here.
            On Error GoTo ErrHand2

            'remove/save print settings, if any, from XML definition
            intPosG = InStr(1, wXMLString, "|PHdr=", Microsoft.VisualBasic.CompareMethod.Text)
            If intPosG > 0 Then
                sPrintSettings = Mid(wXMLString, intPosG)
                wXMLString = Microsoft.VisualBasic.Left(wXMLString, intPosG - 1)
            End If

            grdView.LoadLayoutString(wXMLString, MidaVan.sgLayoutFormat.sgXML)
            AddSubtotalsDefaultStyle(grdView)

            'load print settings from XML, default if none saved
            sPrintSettings = SharpGridPrintSettings("GET", grdView, sPrintSettings)
            PrintDlg.SetViewDefaultHeaderFooter(Me)

            'make sure the grid is empty:
            grdView.Rows.RemoveAll()

            'now fix the size of the heading, as autosize doesn't
            'seem to work on the heading
            SizeHeadingRow()
        End If

        'now set the column attributes for any added fields
        For iCol = 1 To grdView.ColCount - 1
            ' Column 0 is skipped, and field columns start at 1. This loop also runs when the
            ' layout file could not be read.
            ApplyColAttributes(iCol)

        Next
        UpdateRowLayout()

        If bRefreshData Then refreshData()

        'make sure the grid is empty:
        grdView.Rows.RemoveAll()
        Exit Sub

' On an error the method only logs. Row layout, column attributes and the refresh are all skipped.
ErrHand2:
        DebugPrint("frmViewer_LayoutLoadGeneric error: " & Err.Number & " " & Err.Description & vbCr & wXMLString)
    End Sub


    ''' <summary>
    ''' Determines whether or not a saved layout matches the object's current column 
    ''' attributes.
    ''' </summary>
    ''' <returns>returns true if the layout will work with the obect</returns>
    ''' <remarks>uses column names in the object and compares to
    ''' the grid's column names.  uses the select in the object to simulate the column
    ''' headings to compare to the grid's headings, too.</remarks>
    Private Function LayoutLoadValid() As Boolean

        'check the columns in the object's additional column definitions
        'to see if they match the grid's column headings:
        Dim vCnt As Short = 0
        Dim GridColNum As Short
        Dim sTempValue1 As String

        On Error GoTo ErrHand1
        For Each col As SEQUELcolumn In tmpViewObj.SEQUELcolumns
            ' Output-only columns have no grid column, so they are left out of the count.
            If col.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then vCnt = vCnt + 1
        Next
        'assume it's valid:
        LayoutLoadValid = True
        'first check total number of columns:
        If vCnt + 1 <> grdView.Columns.Count Then
            LayoutLoadValid = False
            DebugPrint("frmViewer_LayoutLoadValid: FALSE, obj cols=" & tmpViewObj.SEQUELcolumns.count & " grid cols=" & grdView.Columns.Count - 1)
            Exit Function
        End If

        GridColNum = 0
        ' GridColNum advances only for non-output-only columns, keeping the object's columns
        ' aligned with the grid's columns 1..n.
        For vCnt = 1 To tmpViewObj.SEQUELcolumns.Count
            If tmpViewObj.SEQUELcolumns.Item(vCnt).ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                GridColNum = GridColNum + 1
                sTempValue1 = tmpViewObj.SEQUELcolumns.Item(vCnt).ColumnDisplayName & tmpViewObj.SEQUELcolumns.Item(vCnt).ColumnName
                ' A grid column matches if its DBField equals either the display name alone or the
                ' display name followed by the column name.
                If tmpViewObj.SEQUELcolumns.Item(vCnt).ColumnDisplayName <> grdView.Columns.Item(GridColNum).DBField And sTempValue1 <> grdView.Columns.Item(GridColNum).DBField Then
                    LayoutLoadValid = False

                    DebugPrint("frmViewer_LayoutLoadValid: FALSE, col=" & vCnt & " obj=" & tmpViewObj.SEQUELcolumns.Item(vCnt).ColumnDisplayName & " grid=" & grdView.Columns.Item(GridColNum).DBField)
                    Exit Function
                End If
                ' As a side effect, hyperlink handling is turned on if any matched column is
                ' marked HYPER. Nothing here turns it off.
                If msColAttr(GridColNum, 1) = "HYPER" Then mbHyperlinks = True
            End If
        Next

        Exit Function
ErrHand1:
        DebugPrint("frmViewer_LayoutLoadValid error: " & Err.Number & " " & Err.Description)
        ' Any error during the check counts as a layout that does not match.
        Return False
    End Function

    ''' <summary>
    ''' Saves the grid layout, with its print settings, as the format of the view
    ''' ViewLibrary/viewName on the host. False saves an empty format, so the view opens with the
    ''' generic layout again.
    ''' </summary>
    Public Sub LayoutSave(Optional ByVal bSaveXML As Boolean = True) Implements IFrmViewer.LayoutSave
        Dim sLayout As String = ""
        If bSaveXML Then
            sLayout = SharpGridXMLCleaner(grdView.GetLayoutString(MidaVan.sgLayoutFormat.sgXML), False, tmpViewObj.ObjectName)
            sLayout = SharpGridPrintSettings("SET", grdView, sLayout)
        End If
        tmpViewObj.SaveDisplayXML(Strings.Left(tmpViewObj.viewName & Space(10), 10) & Strings.Left(tmpViewObj.ViewLibrary & Space(10), 10), sLayout)
    End Sub

    ''' <summary>
    ''' Reverts the layout to the original layout loaded with the view
    ''' </summary>
    ''' <remarks>reverts to the layout originally loaded for the view.
    ''' uses the current grid layout file saved at the beginning of the layout
    ''' configuration dialog</remarks>
    Public Sub LayoutRevert() Implements IFrmViewer.LayoutRevert

        Dim wXMLString As String = ""
        Dim p As Integer
        Dim sPrintSettings As String = ""

        CursorWait()
        ' This file exists only between the start and end of LayoutConfigure.
        wXMLString = GetStringFromFile(GetTempDir() & tmpViewObj.ObjectName & "_layout.xml")
        If wXMLString <> "ERROR" Then
            With grdView
                .Groups.RemoveAll()
                .CellStyleConditions.RemoveAll()
                ' Unlike the other load paths, styles are cleared too, so the reverted layout's
                ' styles fully replace the current ones.
                .Styles.RemoveAll()
            End With
            SortClear()


            'wXMLString is not always formatted as we would expect, so
            'this needs to be called to properly format it.
            wXMLString = SharpGridXMLCleaner(wXMLString, , tmpViewObj.ObjectName)

            'This RemoveXML is necessary to remove all of the value items collection.
            'Without it, if a value item was added after the xml was saved, reverting the layout raised an error.
            wXMLString = SharpGridRemoveXML(wXMLString, "ValueItemsCollection")

            'remove/save print settings, if any, from XML definition
            On Error GoTo ErrHand2
            p = InStr(1, wXMLString, "|PHdr=", Microsoft.VisualBasic.CompareMethod.Text)
            If p > 0 Then
                sPrintSettings = Mid(wXMLString, p)
                wXMLString = Microsoft.VisualBasic.Left(wXMLString, p - 1)
            End If

            grdView.LoadLayoutString(wXMLString, MidaVan.sgLayoutFormat.sgXML)

            'load print settings from XML, default if none saved
            sPrintSettings = SharpGridPrintSettings("GET", grdView, sPrintSettings)
            'make sure the grid is empty:
            grdView.Rows.RemoveAll()

            SizeHeadingRow()
        End If
        UpdateRowLayout()
        ' The data is refreshed even when the snapshot could not be read.
        refreshData()
        SizeColumnHeadings()
        CursorReset()

        Exit Sub
ErrHand2:
        ' The error path resets the cursor but skips the refresh and column sizing.
        CursorReset()
        DebugPrint("frmViewer_LayoutRevert error: " & Err.Number & " " & Err.Description & vbCr & wXMLString)
    End Sub

    ''' <summary>
    ''' Sets the option file for the view.
    ''' </summary>
    ''' <remarks>must be called from the menu item context, and not the menu's parent
    ''' toolbar button.</remarks>
    Private Sub OptionFile()
        On Error GoTo OptionFileError
        Dim i As Short
        Dim bInDialog As Boolean = False
        With tmpConnection.SEQUELdialog
            ' With CancelError set, cancelling ShowOpen raises an error. That jumps to the label
            ' at the end, so a cancel exits silently.
            .CancelError = True
            .flags = SEQUELdialog.dlgFlags.dlgCenterDialog
            .objectMustExist = True          'only (FILE) options in this dialog
            .CallingFormHwnd = Me.Handle.ToInt32
            .DialogTitle = "Select option file"
            .objType = ("*DBF")
            .objSubtype = ("*PF")
            .objDatabase = ("*SEQUEL")
            .objLibrary = (tmpViewObj.OptFileLibrary)
            .objName = (tmpViewObj.OptFileName)
            .objMember = (tmpViewObj.OptFileMember)
            .NameLabel = "File:"
            ' The flags are combined by addition, so each added flag must not already be set in
            ' .flags.
            .flags = (.flags + SEQUELdialog.dlgFlags.dlgShowMember + SEQUELdialog.dlgFlags.dlgCheckMember)
            bInDialog = True
            .ShowOpen()
            bInDialog = False
            If Not ObjectExists(tmpConnection, .objName, .objLibrary, "*FILE") Then
                safeMsgBox(.objName & " not found in library " & .objLibrary & "!", MsgBoxStyle.Exclamation, "File not found", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            Else
                ' Cached options are invalidated only when the library, file or member actually
                ' changed.
                If .objLibrary <> tmpViewObj.OptFileLibrary Or .objName <> tmpViewObj.OptFileName Or .objMember <> tmpViewObj.OptFileMember Then
                    OptionsFilled = False
                    ' GraphList is indexed from 0 to GraphCnt-1, and every open graph must refill
                    ' its options as well.
                    For i = 0 To (GraphCnt - 1)
                        GraphList(i).OptionsFilled = False
                    Next
                    tmpViewObj.OptFileLibrary = .objLibrary
                    tmpViewObj.OptFileName = .objName
                    tmpViewObj.OptFileMember = .objMember
                End If
            End If
        End With
        Exit Sub
OptionFileError:
        If Not bInDialog Then
            DebugPrint("frmViewer_OptionFile error: " & Err.Number & " " & Err.Description)
            safeMsgBox("Option file error: " & Err.Description, MsgBoxStyle.Exclamation, "Option File", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' sets the library list for the view
    ''' </summary>
    ''' <remarks>uses the common code to set the library list</remarks>
    Private Sub OptionLibraryList()
        frmLibl.ActiveConnection = (ActiveConnections.Add(tmpViewObj.ObjectSystem))
        frmLibl.ShowLibl()
    End Sub

    ''' <summary>
    ''' Returns the height in points which page headders and footers would
    ''' need (based on line height) to accomodate the next print line
    ''' </summary>
    ''' <param name="sStyle">grid style to be used</param>
    ''' <param name="sText">text formatted in the style</param>
    ''' <returns>points here allow for printing functions</returns>
    Private Function PageHeaderFooterHeight(ByVal sStyle As String, ByVal sText As String) As Single

        txtResult.Font = cvtFont(grdView.Styles(sStyle).Font)

        'add 10% to the text height in points to allow for spacing
        PageHeaderFooterHeight = TextHeightGDI(txtResult, sText) * 1.1

    End Function


    ''' <summary>
    ''' The first rows of a newly opened view go into the grid one at a time, as they arrive.
    ''' </summary>
    Private Sub ProcessHeadings(ByRef ViewRecord As String, ByRef resetRecordCount As Boolean)
        Dim oneRecord() As String = {Nothing, ViewRecord}
        ProcessRecords(oneRecord, 1, resetRecordCount)
    End Sub

    ''' <summary>
    ''' upon retreival, process the data into the grid
    ''' </summary>
    ''' <param name="ViewRecords">array of records to be displayed</param>
    ''' <param name="iRecs">number of record in the array</param>
    ''' <param name="resetRecordCount">on invoke, requests that the record count be reset.</param>
    ''' <remarks>
    ''' use explicit go to for error handling, switching to next label.
    ''' on error goto next seems to keep the wrong context for the err object.
    ''' alternate handling is to save the needed information from the err object
    ''' into local variables for further use
    ''' 
    ''' Strings MUST be mapped to ANSI since VB internally processes
    ''' text as UNICODE.  This is done to all strings immediately
    ''' upon receipt form the host.
    ''' </remarks>
    Private Sub ProcessRecords(ByRef ViewRecords() As String, ByVal iRecs As Short, Optional ByRef resetRecordCount As Boolean = False)


        Dim i, j, iCols, iEnd, recno, iStart As Integer
        Dim recLine As String = ""
        Dim RecFields() As String
        Dim sMessage As String

        On Error GoTo ErrorHandler

        'reset grid counter
        If resetRecordCount Then
            RecordCount = 0
            ' This is ByRef, so the caller's flag is cleared and the count resets only once per
            ' request.
            resetRecordCount = False
        End If

        recno = 0

        With grdView
            ' RecordCnt is the 0-based grid row where this batch starts, so a batch of 10 after 30
            ' rows fills rows 30 through 39.
            iStart = RecordCnt
            iEnd = (iStart + iRecs - 1)
            If iEnd < 1 Then
                iEnd = iRecs - 1
            End If
            If (iEnd + 1) > .DataRowCount Or iRecs >= .DataRowCount Then
                ' Small batches grow the grid by exactly their size. Batches of 50 or more grow it
                ' by 1000 rows.
                If iRecs < 50 Then
                    .DataRowCount = .DataRowCount + iRecs
                Else
                    .DataRowCount = .DataRowCount + 1000
                End If
            End If
            recno = 0
            For i = iStart To iEnd
                RecordCount = RecordCount + 1
                RecordCnt = RecordCnt + 1
                recno = recno + 1
                ' ViewRecords is read from index 1. Index 0 is never used.
                recLine = ViewRecords(recno)
                ' Passing -1 keeps every field, including empty trailing fields.
                RecFields = Split(recLine, vbTab, -1)
                ' Field j goes to grid column j+1, so at most ColCount-1 fields fit. Extra fields
                ' are dropped and logged.
                If UBound(RecFields) + 2 > .ColCount Then
                    iCols = .ColCount - 2
                    sMessage = "frmViewer_ProcessRecords error on data: " & recLine & vbCrLf & "Too many columns in record: " & RecordCount & ". Data truncated."
                    DebugPrint(sMessage)
                Else
                    iCols = UBound(RecFields)
                End If

                For j = 0 To iCols
                    'need to check the style for right justified numerics or 4 character time fields
                    'alphanumerics with significant blanks on the right end, like bldgs 1, 1A, 1B,
                    'must not be trimmed
                    'the previous code compared the column style textalignment to sgRightTop
                    'which includes amounts and dates.  Not my intention, I just want to catch
                    'the right aligned numerics, not the numeric dates, since they were flagged
                    'by the datatype.
                    If .Columns.At(j + 1).DataType = MidaVan.sgDataType.sgDate Then
                        'here we'll use the exisiting raw data with the format datasource
                        'baseline format 031200 with language override support
                        RecFields(j) = GetValidDate(RecFields(j))

                        'additional validations
                        Dim retVal As String = System.Text.RegularExpressions.Regex.Replace(RecFields(j), "00[0-9][0-9]", badDateEvaluator)
                        ' If any "00nn" sequence was rewritten, this cell is switched to
                        ' event-driven formatting.
                        If retVal <> RecFields(j) Then
                            RecFields(j) = retVal
                            .CellAt(i + 1, j + 1).Style.Format = "FormatText Event"
                        End If
                    ' Right-aligned columns that are not dates are treated as numeric. They are
                    ' trimmed on both sides and may have their thousands separator swapped.
                    ElseIf .Columns.At(j + 1).Style.TextAlignment = MidaVan.sgAlignment.sgRightTop Then
                        'Numeric data gets the special treatment:
                        RecFields(j) = Trim(RecFields(j))
                        If ReplaceThousandsSeparator Then
                            RecFields(j) = Replace(RecFields(j), DataThousandsSeparator, NewThousandsSeparator) & ""
                        End If
                    Else
                        ' Text keeps its leading blanks, and only trailing blanks are removed.
                        RecFields(j) = RTrim(RecFields(j))
                        If Len(RecFields(j)) > 0 Then
                            'if the value is the special marker character
                            'set it to n/a
                            If RecFields(j) = "¬" Or Asc(RecFields(j)) = &HAA Then
                                RecFields(j) = "n/a"
                            End If
                        End If
                    End If

                    'update the datarow for the dynamicube            
                    .Array.Value(i, j) = RecFields(j)

                    'hyperlink, if used
                    If mbHyperlinks Then
                        If msColAttr(j + 1, 1) = "HYPER" Then
                            .CellAt(i + 1, j + 1).Tag = HyperlinkTag(RecFields(j))
                            .CellAt(i + 1, j + 1).Value = HyperlinkVal(RecFields(j))
                        End If
                    End If

                    'special formatting reformatting for general text, including text that looks numeric or time
                    If .CellAt(i + 1, j + 1).Text = "" And RecFields(j).Length > 0 Then
                        .CellAt(i + 1, j + 1).Style.Format = "General"

                    End If
                Next j
            Next i
        End With

        Exit Sub

' An error ends the whole batch. The counters already include every row processed before the
' failure.
ErrorHandler:
        sMessage = "frmViewer_ProcessRecords error: " & recLine & vbCrLf & "VB error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(sMessage)
    End Sub

    ''' <summary>
    ''' force a re-read (refresh) of the grid's data.
    ''' </summary>
    ''' <remarks>for regular views, this flag causes a new retrieval from host
    ''' and the subsequent reload of the data.
    ''' </remarks>
    Public Sub refreshData()

        On Error GoTo ErrorHandler
        ' The guard blocks re-entry while a refresh is running. This method leaves the flag set
        ' after a normal return.
        If refreshingDataFlag Then
            'this sub will call this one, this provides a way to avoid recursive calls
            DebugPrint("frmViewer call to refreshData ignored because refreshingDataFlag is true")
            Exit Sub
        End If

        UpdateStatus(1, "Refreshing Data")
        refreshingDataFlag = True

        'set up when to exit data gathering
        If (Me.Visible Or sequelDashboard IsNot Nothing) AndAlso RecordCount > 0 Then
            miRestoreLevel = 1
        End If

        grdView.Rows.RemoveAll()
        grdRow.Rows.RemoveAll()

        RecordCnt = 0
        RecsProcessed = 0
        GroupCount = 0
        WarnedAboutRecords = False
        AllRecordsRetrieved = False
        mbRefreshData = False

        'shut off data timer to avoid race conditions.
        tmrView.Enabled = False
        'changed to subroutine call to run so that we do not have issues with multithreading
        'The existing code would not return 1 time out of 10 unless a msgbox or something else was in the routine. 
        'Preferably this should be asynchronous but we are using so many different components which did not support that
        'we had to use the synchronous approach.
        tmpViewObj.ObjectAction = SEQUELobject.ObjectActionEnum.RunObject
        tmpViewObj.Run()
        tmpViewObj.ObjectText = ""
        ViewTitle = ""
        ' The next batch of records starts numbering from zero.
        resetRecordCount = True
        ' For script views, the view name is replaced by the resolved temporary view in QTEMP.
        If tmpViewObj.ScriptView Then
            tmpViewObj.ScriptViewTempViewName = ""
            tmpViewObj.ScriptViewResolveResult()
            tmpViewObj.viewName = tmpViewObj.ScriptViewTempViewName
            tmpViewObj.ViewLibrary = "QTEMP"
        End If
        'need to load the display definition since display definitions are a view
        'level entitity.  this also must be done in the background so that the
        'GUI can be refreshed with layout settings and display definition for
        'the grid.  the object handles its own synchronization when its ready to run
        tmpViewObj.ObjectAction = SEQUELobject.ObjectActionEnum.LoadDataDefinition
        ' The display definition is loaded after the data run, against the possibly re-pointed
        ' script view.
        tmpViewObj.Run()


        Exit Sub

ErrorHandler:
        ' The flag is cleared first so that the retry below is not ignored by the guard. Retries
        ' repeat for as long as the user answers Yes.
        refreshingDataFlag = False
        Dim sMsg As String = "frmViewer_refreshData error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(sMsg)
        Dim sMessage As String = "Refresh error. Try again?"
        If safeMsgBox(sMessage, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Refresh Error", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg) = MsgBoxResult.Yes Then
            refreshData()
        End If
    End Sub

    ''' <summary>
    ''' re-group data, based on form display changes, without refetching the data from the host
    ''' </summary>
    ''' <param name="passRecordValues">indicate if all the data is passed, or only the group break
    ''' values are needed</param>
    ''' <remarks>this is not generally needed.  it is primarily used for 
    ''' specific data sets that need regrouping.</remarks>
    Public Sub regroupData(Optional ByRef passRecordValues As Boolean = False, Optional ByRef gph As frmGrapher = Nothing) Implements IGraphDataSource.regroupData
        DebugPrint("frmViewer_regroupData start")
        ' In a dashboard's design mode, regrouping is refused and nothing changes.
        If inClassicDashboard AndAlso tmpClassicDashboard.inDesignMode Then
            MsgBox("Regrouped Views cannot be contained in a dashboard.  You must use a saved View object.", MsgBoxStyle.Information, "Dashboard Warning")
            Exit Sub
        End If
        ' The current qualification setting is copied into the facade before each regroup.
        _regroupFacade.FileFieldQualification = FileFieldQualification
        _regroupFacade.RegroupData(Me, tmpViewObj, passRecordValues, gph, inClassicDashboard)

    End Sub

    ''' <summary>
    ''' reposition the grid's data so that it starts at another key value or RRN
    ''' </summary>
    ''' <remarks>the logic here handles only record number or key.  when repositioning by key,
    ''' for string key values, only the complete string is currently supported.</remarks>
    Private Sub Reposition()

        Dim sResponse, sMsg, sMsgTitle, pMsg, Prompt, DefaultValue As String
        Dim doRRN As Boolean, lRRN As Long


        On Error GoTo ErrorHandler

        'get the data needed for reposition
        sResponse = ""
        pMsg = vbCrLf & vbCrLf & vbCrLf
        If tmpViewObj.DataAccessPath = "Record number" Then
            pMsg = pMsg & vbCrLf & "Record Number"
            doRRN = True
            ' The starting position is saved so that it can be restored if repositioning fails.
            lRRN = tmpViewObj.DataLowRRN
        Else
            'nex logic to fill key may not be valid for anything other than IMIS objects.
            pMsg = pMsg & "Field " & tmpViewObj.DataAccessPath & "," & vbCrLf & "Beginning With Key"
            DefaultValue = tmpViewObj.DataHighKeyValue
            ' Prompt holds the current low key, and it is used only to restore the position.
            Prompt = tmpViewObj.DataLowKeyValue
        End If

        sMsg = "Reposition data window starting with: " & pMsg
        sMsgTitle = "Reposition"
        sResponse = InputBox(sMsg, sMsgTitle, DefaultValue)
        ' An empty answer, which includes Cancel, leaves the position unchanged.
        If Len(sResponse) = 0 Then Exit Sub

        If doRRN Then
            If Not IsNumeric(sResponse) Then
                pMsg = "You must enter a numeric value to reposition to a record."
                sMsgTitle = "Reposition to Record"
                safeMsgBox(pMsg, MsgBoxStyle.Exclamation, sMsgTitle, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                ' The prompt is shown again by calling this method recursively, until a number, an
                ' empty answer or an error.
                Reposition()
                Exit Sub
            End If
        End If

        'reposition the object
        If tmpViewObj.DataPosition(sResponse) Then

            grdView.Rows.RemoveAll()

            'reset the viewer for repositioning
            RecordCnt = 0
            RecsProcessed = 0
            GroupCount = 0
            AllRecordsRetrieved = False
            ' This state mirrors refreshData, but the host position is kept and only the next
            ' window is fetched.
            mbRefreshData = True
            'get the next set of data
            GetRecords(False, True, False)

            'if in single record display, redisplay the record
            If grdRow.Visible Then
                ' The single-record display is pointed at the first row of the new window.
                mlCurRow = 1
                grdView.Row = mlCurRow
                ShowCurrentSingleRecord()
            End If

        Else
            sMsg = "Repositioning error. Try again?"
            If safeMsgBox(sMsg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Reposition Error", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg) = MsgBoxResult.Yes Then
                Reposition()
            Else
                'reset the object's position
                If tmpViewObj.DataAccessPath = "Record number" Then
                    ' The original position is restored before refreshing, so the grid shows the
                    ' data from before the attempt.
                    tmpViewObj.DataPosition(lRRN)
                Else
                    tmpViewObj.DataPosition(Prompt)
                End If
                refreshData()
            End If
        End If
        Exit Sub

ErrorHandler:
        DebugPrint("frmViewer_Reposition error: " & Err.Number & " " & Err.Description)
        sMsg = "Repositioning error. Try again?"
        If safeMsgBox(sMsg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Reposition Error", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg) = MsgBoxResult.Yes Then
            Reposition()
        Else
            'reset the object's position
            If tmpViewObj.DataAccessPath = "Record number" Then
                tmpViewObj.DataPosition(lRRN)
            Else
                tmpViewObj.DataPosition(Prompt)
            End If
            refreshData()
        End If

    End Sub

    ''' <summary>
    ''' reset the menus on the viewer form
    ''' </summary>
    Private Sub ResetMenus()

        Dim bActive, bInRecord As Boolean

        bActive = grdView.Visible
        bInRecord = grdRow.Visible

        miCopyWithHeadings.Enabled = bActive

        miView.Enabled = Me.grdView.Visible

        'only visible when actively viewing data in the grid.
        miCreateGraph.Enabled = bActive
        tsbCreateGraph.Enabled = bActive

        'only visible when actively viewing data in the grid.
        miSortAscending.Visible = bActive
        tsbAscending.Visible = bActive
        popAscending.Visible = bActive
        miSortDescending.Visible = bActive
        tsbDescending.Visible = bActive
        popDescending.Visible = bActive

        'only visible when actively viewing data form
        tsbNextRec.Visible = bInRecord
        tsbPrevRec.Visible = bInRecord

    End Sub

End Class
