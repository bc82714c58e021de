' Handles the viewer form's File-menu work: exporting the grid to an .xls file, page setup,
' printing and preview, saving the view object or a standalone definition file, filling the
' additional-options menus, reading the innermost group's summary into labels, and fetching
' records. Export, print and preview first check AllRecordsRetrieved and can pull the remaining
' rows through GetRecords with GetAll set. Both fetch routines here call InnerGetRecords only
' while holding getLock. GetRecordsFromDashboard first moves itself onto the form's thread.
' ExportXLS and FileSaveWDef share the same error-cleanup pattern, which reports errors below
' 32000, resumes past error 53 and resets the cursor.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports AxMidaVan
Imports MidaVan
Imports WinProgressDialog
Imports SEQUEL.Data
Imports System.IO
Imports ViewPointNetGauge
Imports SEQUEL.Advisor
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Data.Accumulators
Imports SEQUEL.TemplateWizard.ExportToWord
Imports SEQUEL.Common.Images.ShowCase

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements SEQUEL.Data.DrillDown.IRegroupGrid, IFrmViewer, IGraphDataSource
    ' hold on to current sort key and dir - we will need it for 
    ' drilldown. This is a hack - when there is a way to find this
    ' as we do when we drilldown from a group header  or footer  - if that
    ' is changed then msSortKey, miSortDir will go away, and in 
    '  folders_block and calc sort we will find that drilldown instead

    Private Sub ExportXLS()

        ' Any runtime error jumps to ErrCleanup, so the n/a restore and the cursor reset still run
        ' after a failed export.
        On Error GoTo ErrCleanup


        Dim F As Short
        Dim R As Integer, C As Short
        Dim sExpFil As String = ""
        ' Set once any "n/a" cell has been swapped for 0; only then does the cleanup block walk
        ' the grid again to put the text back.
        Dim bAdded As Boolean


        'prompt for answer on all records
        If Not AllRecordsRetrieved Then
            ' The question is asked only while WarnedAboutRecords is False. Once it is set, later
            ' exports, prints and previews skip the prompt and use whatever rows are loaded.
            If Not WarnedAboutRecords Then
                WarnedAboutRecords = True
                F = safeMsgBox("Not all records have been retrieved. Would you like to get the rest of the records?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Select all Results", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                ' Any answer other than No or Cancel counts as Yes. Cancel abandons the export,
                ' Yes fetches every remaining record, and No exports only the rows already loaded.
                If F <> MsgBoxResult.No And F <> MsgBoxResult.Cancel Then F = MsgBoxResult.Yes
                Select Case F
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        GetRecords(GetAll:=True)
                End Select


            End If
        End If

        Dim FileSaveDialog As SaveFileDialog = New SaveFileDialog
        With FileSaveDialog
            .RestoreDirectory = True
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True

            .Filter = "Microsoft Excel file (*.xls)|*.xls"
            ' The suggested file name is the object name when ActiveConnections.Mode is 0, and
            ' otherwise the repository file name without its extension.
            If ActiveConnections.Mode = 0 Then
                .FileName = tmpViewObj.ObjectName
            Else
                .FileName = tmpViewObj.RepositoryFileNameNoExt
            End If

            If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            sExpFil = .FileName
        End With

        ' A locked target ends the export here, before CursorWait, so the cursor is left as it
        ' was.
        If checkForLockedFile(sExpFil) Then Exit Sub

        CursorWait()

        With grdView
            ' Columns and rows are walked from index 1 to Count - 1. Columns already typed
            ' currency or percent are skipped entirely.
            For C = 1 To .ColCount - 1
                'for some reason - it loses the Numeric DataType on some columns
                'only when there are some rows w/o a measure - here is a 'fix'
                If (.Columns.At(C).DataType <> sgDataType.sgCURRENCY And
                    .Columns.At(C).DataType <> sgDataType.sgPERCENT) Then
                    For R = 1 To .RowCount - 1
                        ' A row tagged "subtotal" switches the whole column to currency type. The
                        ' remaining rows of that column are still visited, and their blanks and
                        ' n/a cells are still replaced.
                        If .Rows.At(R).Tag <> "subtotal" Then
                            If .Rows.At(R).Type = sgRowType.sgRowData Then
                                ' Blank data cells become 0 and stay 0 after the export; only n/a
                                ' cells are marked for restoring.
                                If Len(Trim(.CellAt(R, C).Value)) = 0 Then
                                    .CellAt(R, C).Value = 0
                                End If
                                ' For example, a cell showing "n/a" is written as 0 and tagged
                                ' "n/a", so the file gets a number and the cleanup block can turn
                                ' it back into "n/a".
                                If .CellAt(R, C).Text = "n/a" Then
                                    .CellAt(R, C).Value = 0
                                    .CellAt(R, C).Tag = "n/a"
                                    bAdded = True
                                End If
                            End If
                        Else
                            .Columns.At(C).DataType = sgDataType.sgCURRENCY
                        End If
                    Next
                End If
            Next
        End With
        ' Formulas are left out of the file, and column widths are carried into it.
        grdView.ExportData(sExpFil, ExportFilter:=sgExportFlag.sgEXCLUDEFORMULAS Or sgExportFlag.sgENSURECOLWIDTHS)
        ' A finished export goes on through ErrCleanup too, which shows nothing when there was no
        ' error and then restores the replaced cells.
ErrCleanup:
        ' Codes of 32000 and above are not reported. Error 53 resumes at the statement after the
        ' one that failed, and any other code is shown by its message text.
        If Err.Number <> 0 And Err.Number < 32000 Then
            Select Case Err.Number
                Case 53 ' FILE_NOT_FOUND
                    Resume Next
            End Select
            safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If

        ' Only cells still tagged "n/a" are reset, and their tag is cleared so a later export
        ' starts without stale markers.
        If bAdded Then
            'remove the added zeros
            With grdView
                For C = 1 To .ColCount - 1
                    For R = 1 To .RowCount - 1
                        If .Rows.At(R).Type = sgRowType.sgRowData Then
                            If .CellAt(R, C).Tag = "n/a" Then
                                .CellAt(R, C).Value = "n/a"
                                .CellAt(R, C).Tag = ""
                            End If
                        End If
                    Next
                Next
            End With
        End If

        CursorReset(False)

    End Sub

    Private Sub FileExit()
        Close()
    End Sub



    Private Sub FilePageSetup()
        Dim tmpPage As New frmPage

        ' The page dialog gets this form and the new-grid flag. PrintDlg seeds the default header
        ' and footer before the dialog opens, and the dialog is disposed once it closes.
        tmpPage.myFrmView = Me
        tmpPage.mbNewGrid = True
        PrintDlg.SetViewDefaultHeaderFooter(Me)
        tmpPage.ShowDialog()
        tmpPage.Dispose()

    End Sub

    Private Sub FilePrint(ByVal prtOpt As String)

        Dim sMsg As String = ""
        Dim sTitle As String = ""
        Dim sHeading As String = ""
        Dim iAnswer As MsgBoxResult

        ' The missing-records prompt appears only when the grid is visible. With the grid hidden,
        ' printing goes ahead without fetching more rows.
        If grdView.Visible = True And Not AllRecordsRetrieved Then
            ' Only the exact string "PrintPreview" selects the preview wording; any other prtOpt
            ' is worded as Print.
            If prtOpt = "PrintPreview" Then
                sMsg = "previewing?"
                sTitle = "Preview"
            Else
                sMsg = "printing?"
                sTitle = "Print"
            End If
            If Not WarnedAboutRecords Then
                WarnedAboutRecords = True
                iAnswer = safeMsgBox("Not all records have been retrieved. Retrieve remaining records before " & sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, sTitle & " Results", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                ' As in ExportXLS, any answer that is not No or Cancel is treated as Yes. No
                ' prints only the rows already loaded.
                If iAnswer <> MsgBoxResult.No And iAnswer <> MsgBoxResult.Cancel Then iAnswer = MsgBoxResult.Yes
                Select Case iAnswer
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        GetRecords(GetAll:=True)
                    Case MsgBoxResult.No
                End Select

            End If
        End If

        ' The heading style is captured before printing and written back afterwards, so the
        ' on-screen headings replace whatever the previewer leaves behind. Heading auto-resize is
        ' then turned on.
        sHeading = grdView.Styles("Heading").GetDefinition()

        PrintDlg.FilePrinterPreviewer(prtOpt, Me)

        grdView.Styles("Heading").SetDefinition(sHeading)
        grdView.AutoResizeHeadings = True
        CursorReset(True)
    End Sub

    Private Sub FileSave()
        ' Builds a SEQUEL object from the view's system, library, name and repository path fields,
        ' then saves it with the current view attached.
        PCsaveSEQUELobject(CreateSEQUELobject(tmpViewObj.ObjectSystem, tmpViewObj.ObjectLibrary, tmpViewObj.ObjectName, tmpViewObj, tmpViewObj.RepositoryName, tmpViewObj.RepositoryFilePath, tmpViewObj.RepositoryFileName), False, Nothing)

    End Sub

    Private Sub FileSaveWDef()
        On Error GoTo ErrCleanup

        Dim DefFile As String = ""
        Dim tmpFile As String = ""
        Dim F As Short
        Dim I, J As Short
        Dim tmpPath As String = ""

        Dim bVariableDef As Boolean = False

        ' The variable question is asked only when the view has variables. Otherwise bVariableDef
        ' stays False, and Cancel abandons the save before any file dialog appears.
        If tmpViewObj.SEQUELvariables.count > 0 Then
            J = safeMsgBox("Do you want to save the variable values with the definition?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Save Windows Definitions", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Select Case J
                Case MsgBoxResult.No
                    bVariableDef = False
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    bVariableDef = True
            End Select
        End If

select_save_WDEF_file:
        Dim FileSaveDialog As SaveFileDialog = New SaveFileDialog
        With FileSaveDialog
            .RestoreDirectory = True
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            ' A view with graphs is saved as .vptchart, any other as .galrinor.
            .Filter = If(GraphCnt > 0, "ViewPoint file (*.vptchart)|*.VPTCHART", "ViewPoint file (*.galrinor)|*.GALRINOR")
            .FileName = tmpViewObj.ObjectName

            If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            DefFile = .FileName
        End With

        CursorWait()
        I = 1
        Do
            F = InStr(Mid(DefFile, I), "\")
            I = I + F
        Loop Until F = 0
        tmpPath = Microsoft.VisualBasic.Left(DefFile, I - 1)
        DefFile = DefFile.Substring(I - 1)

        ' CreateGALRINOR gets bVariableDef, which is True only when the user chose to save variable
        ' values.
        tmpFile = CreateTempFile("GSP")
        CreateGALRINOR(tmpFile, bVariableDef, 0, "")

        F = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, vbNullString)

        ' The definition is built in a temp file first and moved over the target with overwrite.
        ' The chosen file is replaced only once CreateGALRINOR has finished.
        My.Computer.FileSystem.MoveFile(tmpFile, tmpPath & DefFile, True)
        CursorReset(False)

        Exit Sub
' Reached only on an error, because the success path exits above. It uses the same error filter as
' ExportXLS and resets the cursor.
ErrCleanup:
        If Err.Number <> 0 And Err.Number < 32000 Then
            Select Case Err.Number
                Case 53 ' FILE_NOT_FOUND
                    Resume Next
            End Select
            safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If

        CursorReset(False)


    End Sub

    Public Sub FillAdditionalOptions() Implements IGraphDataSource.FillAdditionalOptions
        Dim I As Short
        Dim Opt As New SEQUELoption

        ' OptionsFilled makes repeat calls do nothing until something clears the flag, so the
        ' three menus are built only once per fill.
        If OptionsFilled Then
            Exit Sub
        End If

        CursorWait()
        ClearAdditionalOptions()

        ' Each option goes to the toolbar dropdown, the menu and the row popup with the tag "Opt"
        ' plus its 1-based index in SEQUELoptions. Regroup is tagged "Regroup" and Show Details
        ' "Opt0".
        For I = 1 To tmpViewObj.SEQUELoptions.count
            Opt = tmpViewObj.SEQUELoptions(I)
            Me.tsbOptionDrop.DropDownItems.Add(Opt.Description).Tag = "Opt" & I.ToString
            Me.miAdditionalOptions.DropDownItems.Add(Opt.Description).Tag = "Opt" & I.ToString
            Me.popupRow.Items.Add(Opt.Description).Tag = "Opt" & I.ToString
        Next

        OptionCnt = tmpViewObj.SEQUELoptions.count

        OptionsFilled = True

        'deal with additional options -- Re-group and show details
        If showRegroupOption Then
            ' The separator is added only when real options precede the regroup entries, so a view
            ' with none starts its menus with "Regroup...".
            If OptionCnt > 0 Then
                Me.tsbOptionDrop.DropDownItems.Add(New System.Windows.Forms.ToolStripSeparator())
                Me.miAdditionalOptions.DropDownItems.Add(New System.Windows.Forms.ToolStripSeparator())
                Me.popupRow.Items.Add(New System.Windows.Forms.ToolStripSeparator())
            End If
            Me.tsbOptionDrop.DropDownItems.Add("Regroup...").Tag = "Regroup"
            Me.miAdditionalOptions.DropDownItems.Add("Regroup...").Tag = "Regroup"
            Me.popupRow.Items.Add("Regroup...").Tag = "Regroup"
            Me.tsbOptionDrop.DropDownItems.Add("Show Details...").Tag = "Opt0"
            Me.miAdditionalOptions.DropDownItems.Add("Show Details...").Tag = "Opt0"
            Me.popupRow.Items.Add("Show Details...").Tag = "Opt0"

            ' OptionCnt counts the two regroup entries but not the separator. For example, 3
            ' options with regrouping give 5.
            OptionCnt += 2
        End If

        If tmpViewObj.AppDefinition <> "" Then
            addPotentialDrillDowns(Me)

        End If

        ' Enabling depends on the toolbar dropdown's item count at this point, which includes any
        ' drill-downs added just above.
        If Me.tsbOptionDrop.DropDownItems.Count > 0 Then
            Me.miAdditionalOptions.Enabled = True
            Me.tsbOptionDrop.Visible = True
        Else
            Me.miAdditionalOptions.Enabled = False
            Me.tsbOptionDrop.Visible = False
        End If

        CursorReset(False)

    End Sub

    ' find the calculation of the innermost group - needed for 
    '  the GALRINOR - to avoid the chart viewers...
    Public Sub GetGroupTotal()
        Dim Group As Short
        Dim FooterFormula As String = ""
        Dim FormulaPart As String = ""
        Dim PosAmpersand As Short

        ' The labels are cleared first, so a grid with no groups leaves them empty.
        lblGrpCol.Text = Nothing
        lblGrpCol.Tag = Nothing
        lblGrpText.Text = Nothing
        lblGrpCalc.Text = Nothing

        With grdView
            If .Groups.Count > 0 Then
                ' Groups are 1-based, so Groups.Count is the innermost group, and only its first
                ' calculation is read.
                Group = .Groups.Count

                If .Groups(Group).Calculations.Count > 0 Then
                    lblGrpCalc.Tag = .Groups(Group).Calculations.Item(1).Type
                    ' if the sort key is not set we are probably regrouping or
                    '  in some other special situation - so fall back to the
                    '  innermost group's column.
                    If msSortKey Is Nothing OrElse Len(Trim(msSortKey)) = 0 Then
                        msSortKey = .Groups(Group).GroupingColumn
                        miSortDir = 1
                    End If
                    ' Calculation types outside these five leave lblGrpCalc.Text empty, while its
                    ' Tag still holds the raw type.
                    Select Case .Groups(Group).Calculations.Item(1).Type
                        Case sgCalculationType.sgSUM : lblGrpCalc.Text = "Sum"
                        Case sgCalculationType.sgAVG : lblGrpCalc.Text = "Average"
                        Case sgCalculationType.sgMAX : lblGrpCalc.Text = "Maximum"
                        Case sgCalculationType.sgMIN : lblGrpCalc.Text = "Minimum"
                        Case sgCalculationType.sgCNT : lblGrpCalc.Text = "Count"
                    End Select
                    If Len(.Groups(Group).Calculations.Item(1).ValueColKey) > 0 Then
                        lblGrpCol.Text = .Groups(Group).Calculations.Item(1).ValueColKey
                    End If
                    ' For "'Total ' & Sum('Sales')" the text before the ampersand becomes "Total "
                    ' once the outer quotes are stripped. From the part after it, the text between
                    ' the first quote and a closing "')" gives "Sales" for lblGrpCol.Tag.
                    FooterFormula = Trim(.Groups(Group).FooterFormula)

                    'strip off the first part for the text
                    PosAmpersand = InStr(1, FooterFormula, "&")
                    If PosAmpersand > 0 Then
                        FormulaPart = Mid(FooterFormula, PosAmpersand + 1)
                        FooterFormula = Trim(Microsoft.VisualBasic.Left(FooterFormula, PosAmpersand - 1))
                    End If

                    If Microsoft.VisualBasic.Left(FooterFormula, 1) = "'" Then
                        FooterFormula = Mid(FooterFormula, 2)
                    End If
                    If Microsoft.VisualBasic.Right(FooterFormula, 1) = "'" Then
                        FooterFormula = Microsoft.VisualBasic.Left(FooterFormula, Len(FooterFormula) - 1)
                    End If

                    ' If the part after the ampersand has no quote or does not end in "')",
                    ' lblGrpCol.Tag stays Nothing.
                    If Len(FormulaPart) > 0 Then
                        PosAmpersand = InStr(1, FormulaPart, "'")
                        If PosAmpersand > 0 Then
                            FormulaPart = Mid(FormulaPart, PosAmpersand + 1)
                            If Microsoft.VisualBasic.Right(FormulaPart, 2) = "')" Then
                                FormulaPart = Microsoft.VisualBasic.Left(FormulaPart, Len(FormulaPart) - 2)
                                lblGrpCol.Tag = FormulaPart
                            End If
                        End If
                    End If
                Else
                    ' Without a calculation, the footer text is not read at all and the text label
                    ' ends up empty.
                    FooterFormula = vbNullString
                End If
                lblGrpText.Text = FooterFormula

            End If
        End With
    End Sub

    
    Public Sub GetRecordsFromDashboard()
        Dim sMsg As String = "frmViewer_GetRecordsFromDashboard"
        DebugPrint(sMsg)

        ' When everything is already loaded or there are no records, nothing is fetched and
        ' GaugeNeedsAll is set instead.
        If AllRecordsRetrieved = False AndAlso RecordCnt > 0 Then

            ' A call from another thread re-runs this method on the form's thread and returns. The
            ' re-run checks the record condition again.
            If InvokeRequired Then
                Invoke(New MethodInvoker(AddressOf GetRecordsFromDashboard))
                Exit Sub
            End If

            Try

                ' This takes the same getLock as GetRecords, so a dashboard fetch and a menu fetch
                ' never run InnerGetRecords at the same time. A failing Exit is reported in a
                ' message box rather than thrown.
                Threading.Monitor.Enter(getLock)

                InnerGetRecords(True, False, False)

            Finally

                Try
                    Threading.Monitor.Exit(getLock)
                Catch ex As Exception
                    MessageBox.Show("Error exiting thread in: GetRecordsFromDashboard")
                End Try
            End Try
        Else
            GaugeNeedsAll = True
        End If

    End Sub

    Private Sub GetRecords(Optional ByRef GetAll As Boolean = False, Optional ByRef SkipAutoSize As Boolean = False, Optional ByVal ForceAutoSize As Boolean = False)
        Dim sMsg As String = "frmViewer_GetRecords start"
        DebugPrint(sMsg)
        ' Monitor locks are re-entrant, so a fetch started on the thread that already holds
        ' getLock does not block itself. The lock is held for the whole of InnerGetRecords.
        Threading.Monitor.Enter(getLock)

        Try
            InnerGetRecords(GetAll, SkipAutoSize, ForceAutoSize)
        Finally
            Try
                Threading.Monitor.Exit(getLock)
            Catch ex As Exception
                MessageBox.Show("Error exiting thread in: GetRecords")
            End Try
        End Try
    End Sub


End Class
