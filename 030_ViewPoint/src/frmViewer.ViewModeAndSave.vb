' Handles the viewer's display mode, saving, drill-down and grid helpers: switching between the
' multi-row grid and the single-record grid, saving the current view to the host as a *USRSPC
' object, running drill-down options against the selected row, and returning selected grid data as
' tab-separated text. runOption first copies the selected row's visible cell values into the
' view's columns, then regroups or runs the chosen option, and it refuses to start while tmpOption
' is still set. SetViewMode uses grdRow.Tag to hold the current mode and swaps the remembered
' window sizes of the two modes.
Option Explicit On

Imports System.ComponentModel
Imports ViewPoint.modCommon
Imports MidaVan
Imports ADODB
Imports ViewPoint.modViewPoint
Imports SEQUEL.Data
Imports SEQUEL.ShowCase.Import
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements SEQUEL.Data.DrillDown.IRegroupGrid, IFrmViewer, IGraphDataSource

#Region "Class Data"

#End Region

#Region "frmViewer Controls and Menu Items"

#End Region

#Region "DataView Resizing"
    ''' <summary>
    ''' Row 0 is the heading, so data rows 1 to Count-1 are sized directly when there are fewer than
    ''' 2000 rows; larger grids are handed to tmrResize, with Tag 0 as its starting state. For
    ''' example, 500 rows sizes rows 1 to 499 at once.
    ''' </summary>
    Public Sub ResizeRows() Implements IFrmViewer.ResizeRows
        If grdView.Rows.Count > 1 Then
            If grdView.Rows.Count < 2000 Then
                grdView.AutoSizeRows(1, grdView.Rows.Count - 1)
            Else
                tmrResize.Tag = 0
                tmrResize.Enabled = True
            End If
        End If
    End Sub
#End Region

#Region "Interface Methods"

    ''' <summary>
    ''' optNum 0 regroups the data, -1 only loads the row values into the columns, and any other
    ''' number runs that entry of SEQUELoptions.
    ''' </summary>
    Public Sub runOption(ByRef optNum As Short, Optional ByRef gph As frmGrapher = Nothing) Implements IGraphDataSource.runOption

        Dim curColumn As SEQUELcolumn, sTemp As String = ""
        Dim iCol As Short

        ' Row 0 is the heading row, so no data row is selected.
        If grdView.Row = 0 Then
            modCommon.safeMsgBox("You must first select a row in the view results grid.", MsgBoxStyle.Exclamation, "ViewPoint Drill Down", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        Else
            'Count the Columns
            iCol = 1

            If tmpOption Is Nothing Then
                'get the values to pass to the options
                For Each curColumn In tmpViewObj.SEQUELcolumns
                    If Not (curColumn.ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN) Then
                        ' Text in number-aligned columns is trimmed of padding; other text is kept
                        ' exactly as shown.
                        If grdView.Columns.At(iCol).Style.TextAlignment = sgAlignment.sgAlignNumber Then
                            curColumn.ColumnValue = Trim$(grdView.CellAt(grdView.Row, iCol).Text)
                        Else
                            sTemp = grdView.CellAt(grdView.Row, iCol).Text
                            curColumn.ColumnValue = sTemp
                        End If

                        ' Date, time and timestamp values are passed through SetValidDate with the
                        ' view object before an option uses them.
                        If (curColumn.ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_DATE) Or (curColumn.ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_TIME) Or (curColumn.ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_TIMESTAMP) Then
                            curColumn.ColumnValue = SEQUEL.Data.DataTypeFacade.SetValidDate(tmpViewObj, curColumn.ColumnValue)
                        End If

                        iCol = iCol + 1
                    End If
                Next curColumn

                If optNum = 0 Then
                    regroupData(True, gph)
                ElseIf optNum <> -1 Then
                    CursorWait()

                    ' tmpOption stays set while the option runs, which blocks further runOption
                    ' calls through the check above.
                    tmpOption = tmpViewObj.SEQUELoptions.Item(optNum)

                    UpdateStatus(1, "Processing Option - " & tmpOption.Description)
                    tmpOption.Run(0)
                End If
            Else
                'Just exit the sub if they try to run an option without completing the current option
                CursorReset(False)
                modCommon.safeMsgBox("You cannot run another option until the previous option completes.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
            End If
        End If

    End Sub

#End Region

#Region "File Saving"
    ''' <summary>
    ''' Shows the host save dialog for a *USRSPC in the default view library. CancelError makes a
    ''' cancel raise an error, which jumps to CancelErr and exits without a message.
    ''' </summary>
    Private Sub saveView()

        Dim sLib As String
        Dim sView As String
        Dim sTempLib As String
        Dim bMoveView As Boolean = Nothing

        On Error GoTo CancelErr


        sTempLib = ""
        sLib = ""
        sView = ""

        With tmpConnection.SEQUELdialog
            .HelpContextID = 515
            .flags = 516 + 2048 + 512 + 64
            .objType = "*USRSPC"
            .CallingFormHwnd = Me.Handle.ToInt32()

            sLib = tmpConnection.DftViewCrtLib
            sView = ""

            .CancelError = True
            .objSubtype = "*"
            .objDatabase = "*SEQUEL"
            .objLibrary = sLib
            .objName = sView
            .DialogTitle = "Save SEQUEL View As"
            .NameLabel = "View name:"
            If Len(sView) > 0 Then
                .objPublicAuthority = "*SAME"
            Else
                .objPublicAuthority = tmpViewObj.PublicAuthority
            End If
            On Error GoTo CancelErr
            .ShowSave(0)
            ' An empty name from the dialog means nothing is saved.
            If Len(.objName) Then
                sLib = .objLibrary
                sView = .objName
                tmpViewObj.PublicAuthority = .objPublicAuthority
                tmpViewObj.ViewText = .objDescription.ToString
            Else
                Exit Sub
            End If

            ' If the object already exists, the view is built in QTEMP and then moved over it with
            ' replace set. Any earlier QTEMP copy is deleted first so that CrtView can create it
            ' again. When the target is QTEMP itself, no move is needed.
            If modCommon.ObjectExists(tmpConnection, sView, sLib, "*USRSPC", "", False) Then
                sTempLib = "QTEMP"
                If sLib <> "QTEMP" Then
                    bMoveView = True
                End If
                tmpConnection.RunAS400Command("DLTUSRSPC USRSPC(QTEMP/" & sView & ")", False)
            Else
                'Attempt to create it in the specified library
                sTempLib = sLib
            End If
            If tmpViewObj.CrtView(sTempLib, sView, False) Then
                If bMoveView = True Then
                    ' If the move fails, the view is left in QTEMP, the job log message is shown,
                    ' and the rest of the save is skipped.
                    Dim moved As Boolean = modDesignCommon.MoveAS400Object(tmpConnection, "QTEMP", sView, sLib, True)
                    If moved <> True Then
                        ShowJobLogMessage("There was a problem and the view was not saved.", tmpConnection.SystemName, Nothing, Nothing)
                        Exit Sub
                    Else
                        bMoveView = False
                    End If
                End If

                ' The view object points at the creation library while LayoutSave runs. It is then
                ' switched to the chosen library before SaveRecent records it.
                tmpViewObj.ViewLibrary = sTempLib
                tmpViewObj.viewName = sView

                LayoutSave(True)

                modCommon.safeMsgBox("View " & sView & " saved in library " & sLib, MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)

                tmpViewObj.viewName = sView
                tmpViewObj.ViewLibrary = sLib
                tmpViewObj.RunUsingSQL = False

                modRegistry.SaveRecent(tmpViewObj, 0, True)
            Else
                ShowJobLogMessage("There was a problem and the view was not saved.", tmpConnection.SystemName, Nothing, Nothing)
                Exit Sub
            End If
            ' Saving window definitions is enabled only after a successful save.
            miSaveWindowDefinitions.Enabled = True

        End With
        Exit Sub

CancelErr:

        Exit Sub
    End Sub


    ''' <summary>
    ''' Columns are converted from 1-based to 0-based for DataRangeStruct, while rows pass through
    ''' unchanged. Only ret(0, 1, i) is joined, from i = 1 to the upper bound of the third
    ''' dimension. Values "A", "B", "C" give "A", tab, "B", tab, "C".
    ''' </summary>
    Public Function getSelectedDataXML(ByVal iRStart As Short, ByVal iREnd As Short, ByVal iCStart As Short, ByVal iCEnd As Short) As String

        Dim dr As SEQUEL.Data.modCommon.DataRangeStruct
        dr.RowStart = iRStart
        dr.RowEnd = iREnd
        dr.ColStart = iCStart - 1
        dr.ColEnd = iCEnd - 1

        Dim ret As String(,,)
        If grdView.InvokeRequired Then

            ' When called off the UI thread, GetGraphData is marshalled to the grid's owning
            ' thread through Invoke.
            ret = grdView.Invoke(New GetGraphDataDel(AddressOf GetGraphData), New Object() {dr})
        Else
            ret = Me.GetGraphData(dr)
        End If

        Dim result As String = ""
        For i As Integer = 1 To UBound(ret, 3)
            If result.Length > 0 Then
                result = result & vbTab
            End If
            result = result & ret(0, 1, i)
        Next
        Return result


    End Function
#End Region

#Region "Page/Layout Personalization"
    ''' <summary>
    ''' Gives the Frozen style of both grids the Heading style's definition and both of its back
    ''' colours, so frozen cells look like headings.
    ''' </summary>
    Private Sub SetPageLayoutToDefaults()

        Dim mStyle As String
        Dim dStyle As SGStyle

        mStyle = ""

        mStyle = grdView.Styles("Heading").GetDefinition
        dStyle = grdView.Styles("Frozen")
        dStyle.SetDefinition(mStyle)
        dStyle.BackColor = grdView.Styles("Heading").BackColor
        dStyle.BackColor2 = grdView.Styles("Heading").BackColor2
        dStyle = grdRow.Styles("Frozen")
        dStyle.SetDefinition(mStyle)
        dStyle.BackColor = grdRow.Styles("Heading").BackColor
        dStyle.BackColor2 = grdRow.Styles("Heading").BackColor2

    End Sub

#End Region

#Region "View Mode and Title"
    ''' <summary>
    ''' grdRow.Tag holds the current mode, so a call with the same mode does nothing. The toggle
    ''' below follows tsbViewMode.Checked, not sMode. Each mode's window size is stored when leaving
    ''' it and restored when entering it, except while maximized.
    ''' </summary>
    Private Sub SetViewMode(ByVal sMode As String)

        If Not grdRow.Tag = sMode Then
            If sMode = "S" Then
                ' In a classic dashboard with the data view hidden, the switch is abandoned before
                ' grdRow.Tag is updated.
                If inClassicDashboard And mvarHideDataViewInDashboard Then
                    Exit Sub
                End If
                ' The current record is clamped to row 1 so the heading row is never shown as a
                ' record.
                If mlCurRow < 1 Then
                    mlCurRow = 1
                End If
                grdRow.Styles("Normal").CopyFrom(grdView.Styles("Normal"))
                grdRow.Styles("Frozen").CopyFrom(grdView.Styles("Frozen"))
                txtResult.Font = cvtFont(grdRow.Styles("Frozen").Font)
                ShowCurrentSingleRecord()
            End If

            If tsbViewMode.Checked Then
                tsbViewMode.Checked = False
                tsbViewMode.ToolTipText = "View Single Record"
                tsbViewMode.Image = My.Resources.tsbViewMode_sngle_16
                grdView.Top = grdRow.Top
                grdRow.Visible = False
                grdView.Visible = True
                grdRowHeight = Me.Height
                grdRowWidth = Me.Width
                If WindowState <> FormWindowState.Maximized Then
                    Me.Height = CInt(grdViewHeight)
                    Me.Width = CInt(grdViewWidth)
                End If
            Else
                tsbViewMode.Checked = True
                tsbViewMode.ToolTipText = "View Multiple Records"
                tsbViewMode.Image = My.Resources.tsbViewMode_multiple_16
                grdView.Visible = False
                grdRow.Visible = True
                UpdateStatus(2, "")
                grdViewHeight = Me.Height
                grdViewWidth = Me.Width
                If WindowState <> FormWindowState.Maximized Then
                    Me.Height = CInt(grdRowHeight)
                    Me.Width = CInt(grdRowWidth)
                End If
            End If

            ResetMenus()
            grdRow.Tag = sMode
        End If

    End Sub

    ''' <summary>
    ''' The title comes from SavedTitle, then the object text, then the system/library/name path.
    ''' The path is "//" only when all three parts are empty, which gives "Untitled View". For
    ''' example, system S, library L and name N give "S/L/N".
    ''' </summary>
    Private Sub SetViewTitle()

        If SavedTitle <> "" Then
            ViewTitle = SavedTitle
        Else
            ViewTitle = tmpViewObj.ObjectText.ToString
        End If

        ViewPath = tmpViewObj.ObjectSystem & "/" & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName

        If Len(Trim(ViewTitle)) = 0 Then
            If ViewPath = "//" Then
                ViewTitle = "Untitled View"
            Else
                ViewTitle = ViewPath
            End If
        End If

        Text = ViewTitle

    End Sub
#End Region

#Region "WordWrap toggling for multi-line text"
    ''' <summary>
    ''' Samples at most the first 10 data rows of column iCol. It returns True as soon as one
    ''' sample's measured width plus 31 exceeds the column width. With RowCount 5, rows 1 to 4 are
    ''' checked; with RowCount 1, only the heading exists and the result is False.
    ''' </summary>
    Private Function SetWordWrap(ByVal iCol As Short) As Boolean

        Dim iRecord As Short
        Dim iRows As Short
        Dim sTextSample As String = ""

        SetWordWrap = False


        If grdView.RowCount < 11 Then
            If grdView.RowCount < 2 Then
                Exit Function
            Else
                iRows = CShort(grdView.RowCount) - 1
            End If
        Else
            iRows = 10
        End If

        'Set the font we are using for the TextWidth measurements
        txtResult.Font = cvtFont(grdView.CellAt(1, iCol).Style.Font)

        For iRecord = 1 To iRows
            'Use the text width of the row text to determine the required column width
            sTextSample = grdView.CellAt(iRecord, iCol).Text
            ' A text width of 120 in a column 140 wide gives 151 > 140, so wrapping is turned on.
            If TextWidthGDI(txtResult, sTextSample) + 31 > grdView.Columns.At(iCol).Width Then
                SetWordWrap = True
                Exit For
            End If
        Next iRecord

    End Function
#End Region

End Class
