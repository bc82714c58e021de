' Builds a demonstration grid of random yearly sales figures on top of a saved or generic layout.
' GridLoad copies the Heading style into the Frozen style and calls LayoutLoad. It then resets the
' grid options, rebuilds four columns, fills random rows and refreshes any groups. LayoutLoad
' applies DftFormatLayout.xml from the app data folder when it can be read, and otherwise falls
' back to GenericDisplayXML, which is captured from the grid on the first call. LayoutRevert
' always reruns GridLoad, and LayoutLoadGeneric reruns it only when asked to refresh, so each call
' rereads the layout file and produces new random data.
Option Strict Off
Option Explicit On
Partial Friend Class frmOptions
	Inherits System.Windows.Forms.Form
	Implements ViewPoint.IFrmViewer

#Region "Windows Form Designer generated code "
    Public WithEvents grdView As AxMidaVan.AxSGGrid
    Public WithEvents lblKeepAlive As System.Windows.Forms.Label
    Public WithEvents txtKeepAlive As System.Windows.Forms.TextBox
    Public WithEvents txtSwsUrl As System.Windows.Forms.TextBox
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents FramePlus2 As System.Windows.Forms.GroupBox
    Public WithEvents _optExcel_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optExcel_0 As System.Windows.Forms.RadioButton
    Public WithEvents _fraSuppress_1 As System.Windows.Forms.GroupBox
    Public WithEvents _optGrpHdr_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optGrpHdr_0 As System.Windows.Forms.RadioButton
    Public WithEvents _fraSuppress_0 As System.Windows.Forms.GroupBox
    Public WithEvents _optRptHdr_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optRptHdr_0 As System.Windows.Forms.RadioButton
    Public WithEvents lblFont As System.Windows.Forms.Label
    Public WithEvents _lblFieldLabel_1 As System.Windows.Forms.Label
    Public WithEvents cmdFont As System.Windows.Forms.Button
    Public WithEvents _lblFieldLabel_3 As System.Windows.Forms.Label
    Public WithEvents cboPaperSize As System.Windows.Forms.ComboBox
    Public WithEvents _lblFieldLabel_2 As System.Windows.Forms.Label
    Public WithEvents cboPaperOrientation As System.Windows.Forms.ComboBox
    Public WithEvents _lblFieldLabel_4 As System.Windows.Forms.Label
    Public WithEvents _lblFieldLabel_0 As System.Windows.Forms.Label
    Public WithEvents txtMaxRecs As System.Windows.Forms.TextBox
    Public WithEvents _optHTML_1 As System.Windows.Forms.RadioButton
    Public WithEvents cboProdLib As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents dftConnection As SEQUEL.Data.SEQUELconnection

	''' <summary>
	''' Copies the individually named designer controls into indexed arrays so that each group can
	''' share one event handler. The group's event handlers can find the sender's position with
	''' GetControlArrayIndex.
	''' </summary>
	Private Sub LoadControlArrays()
        chkFieldProp(0) = _chkFieldProp_0
        chkFieldProp(1) = _chkFieldProp_1
        chkFieldProp(2) = _chkFieldProp_2
        chkFieldProp(3) = _chkFieldProp_3
        chkFieldProp(4) = _chkFieldProp_4
        chkFieldProp(5) = _chkFieldProp_5
        chkFieldProp(6) = _chkFieldProp_6
        chkFieldProp(7) = _chkFieldProp_7
        chkFieldProp(8) = _chkFieldProp_8
        chkFieldProp(9) = _chkFieldProp_9
        chkFieldProp(10) = _chkFieldProp_10
        chkFieldProp(11) = _chkFieldProp_11
        For index As Integer = 0 To 11
            AddHandler chkFieldProp(index).CheckStateChanged, AddressOf chkFieldProp_CheckStateChanged
        Next
        chkJoinOpt(0) = _chkJoinOpt_0
        chkJoinOpt(1) = _chkJoinOpt_1
        For index As Integer = 0 To 1
            AddHandler chkJoinOpt(index).CheckStateChanged, AddressOf chkJoinOpt_CheckStateChanged
        Next
        chkShow(0) = _chkShow_0
        chkShow(1) = _chkShow_1
        chkShow(2) = _chkShow_2
        chkShow(3) = _chkShow_3
        For index As Integer = 0 To 3
            AddHandler chkShow(index).CheckStateChanged, AddressOf chkShow_CheckStateChanged
        Next
        optQualification(0) = _optQualification_0
        optQualification(1) = _optQualification_1
        For index As Integer = 0 To 1
            AddHandler optQualification(index).CheckedChanged, AddressOf optQualification_CheckedChanged
        Next
        optQualifier(0) = _optQualifier_0
        optQualifier(1) = _optQualifier_1
        optQualifier(2) = _optQualifier_2
        For index As Integer = 0 To 2
            AddHandler optQualifier(index).CheckedChanged, AddressOf optQualifier_CheckedChanged
        Next
        optSort(0) = _optSort_0
        optSort(1) = _optSort_1
        optSort(2) = _optSort_2
        optSort(3) = _optSort_3
        optSort(4) = _optSort_4
    End Sub
    ''' <summary>
    ''' Reads the digits after the last underscore in the control's name, so "_chkShow_3" gives "3"
    ''' and then the index 3.
    ''' </summary>
    Private Function GetControlArrayIndex(control As Control) As Short
        Return CShort(System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value)
    End Function
#End Region
	
	'**************************************************************************
	' Procedure : GridLoad
	' DateTime  : 5/31/2006 13:24
	' Purpose   : Data entry here for demo using SharpSuite
	'**************************************************************************
	Private Sub GridLoad()
		
		Dim RowCnt As Short
		Dim ColCnt As Short
		Dim i As Short
		Dim iColor As Short
		Dim RowSet As Short
        ' Indices 0 to 8 exist, but only 1 to 7 are filled, which matches the 1 to 7 range RowSet
        ' is drawn from below.
        Dim CompanyNames(8) As String
		Dim LayoutString As String
		' You can also use the Styles collection
		
		LayoutString = grdView.Styles("Heading").GetDefinition
		With grdView.Styles("Frozen")
			.SetDefinition(LayoutString)
			.BackColor = grdView.Styles("Heading").BackColor
			.BackColor2 = grdView.Styles("Heading").BackColor2
		End With
		
		CompanyNames(1) = "Lilliput Microbrewery"
		CompanyNames(2) = "Shades of Gray Paints"
		CompanyNames(3) = "Acme Explosives Inc."
		CompanyNames(4) = "Enigma Research"
		CompanyNames(5) = "TBA Corporation"
		CompanyNames(6) = "IPO Investments"
		CompanyNames(7) = "Exotic Vegetables"
		' Just init RND for Random numbers
		Randomize()
		' The layout is loaded before the options below are set, so these settings override
		' whatever the layout file specified.
		Call LayoutLoad()
        With grdView 'Turn off most options we don't want the user to control
            'Turn off Data modify options
            .AllowAddNew = False
            .AllowDelete = False
            .AllowEdit = False
            .ScrollBars = MidaVan.sgScrollBar.sgScrollBarsBoth
            .UserDragging = MidaVan.sgUserRowColDrag.sgBoth '2 - MS is Full, SB is 1
            .DataMode = MidaVan.sgDataMode.sgStaticData
            .EqualColWidth = False
            .HeadingWordWrap = True
            .AutoResizeHeadings = True
            .ColumnClickSort = True
            .SelectionMode = MidaVan.sgSelectionMode.sgRowsHighlight
            .MultiSelect = MidaVan.sgMultiSelect.sgMultiExtended
            .UserHiding = MidaVan.sgUserRowColHide.sgUserHideNone
            .Rows.RemoveAll(True)  'Remove all previous data
            .HeadingColCount = 1
            .Columns.At(0).Width = UpgradeSupport.TextWidth(Me, ".") * 1.5 'Frozen1 Col
            .Columns.RemoveAll() 'Remove all defined columns
            .HeadingRowCount = 1
            With .Columns
                .RemoveAll() 'Take out Your Starting Columns. (CAN BE ADDED at anytime with INSERT)
                .Add("Year") 'Add all the columns your want then specify them. 
                .Add("Qtr")
                .Add("Customer")
                .Add("Sales")
                With .Item("Year") 'Set the column formats and Width for all columns
                    .DataType = MidaVan.sgDataType.sgDouble

                    .Style.TextAlignment = MidaVan.sgAlignment.sgCenterCenter
                    .Width = UpgradeSupport.TextWidth(Me, "YearXXX")
                End With
                With .Item("Qtr")
                    .DataType = MidaVan.sgDataType.sgDouble

                    .Style.TextAlignment = MidaVan.sgAlignment.sgCenterCenter
                    .Width = UpgradeSupport.TextWidth(Me, "QtrXXX")
                End With
                With .Item("Customer")
                    .DataType = MidaVan.sgDataType.sgString
                    .Style.TextAlignment = MidaVan.sgAlignment.sgLeft
                    .Width = UpgradeSupport.TextWidth(Me, New String("X"c, 22))
                End With
                With .Item("Sales")
                    .DataType = MidaVan.sgDataType.sgCurrency
                    .Style.TextAlignment = MidaVan.sgAlignment.sgCenterCenter
                    .Width = UpgradeSupport.TextWidth(Me, "SalesXXXXXXXX")
                End With
            End With

            ' Column 0 is given the Heading style and column 1 the Frozen style prepared at the
            ' top, and both stay fixed while the user scrolls sideways.
            .Columns.At(0).Frozen = True
            .Columns.At(0).Style.Value = .Styles("Heading").Value
            .Columns.At(1).Frozen = True
            .Columns.At(1).Style.Value = .Styles("Frozen").Value

            ' The loops produce 4 years times 4 quarters times 3 rows, which is 48 rows. Each row
            ' is passed as comma-delimited text in the form year, quarter, name, sales.
            For RowCnt = 2000 To 2003 'Populate with Random DATA
                For ColCnt = 1 To 4
                    For i = 1 To 3
                        ' Rnd returns a value from 0 up to but not including 1, so 7 * Rnd() + 1
                        ' truncated by Int always gives a whole number from 1 to 7.
                        RowSet = Int(7 * Rnd() + 1) 'Random number
                        ' Sales is i * 1000 * Rnd() + 1000.05. With i = 3 the value falls between
                        ' 1000.05 and just under 4000.05, so later rows in each quarter tend to be
                        ' larger.
                        .Rows.Add(MidaVan.sgDataFormat.sgCommaDelimited, RowCnt & "," & ColCnt & "," & CompanyNames(RowSet) & "," & CStr((i * 1000 * Rnd() + 1000.05)), ",")
                    Next
                Next
            Next
            .Row = 1
            ' Group subtotals are recomputed only when a grouping exists, so they reflect the
            ' newly added random rows.
            If .Groups.Count > 0 Then
                .RefreshGroups() 'Make new subtotals
            End If
            Call ResizeRows()
            .RedrawEnabled = True
            .Redraw()
        End With
	End Sub
	''' <summary>
	''' Returns True only when the layout file was found and applied without error. The generic
	''' fallback and the error path both return False.
	''' </summary>
	Private Function LayoutLoad() As Boolean
		
		Dim TmpLayout As String
		Dim CroExp As String
		Dim strLayoutFile As String
		Dim iPos2 As Integer
		
		' The grid's current layout is saved once as the generic layout, so later calls can fall
		' back to it when no file exists.
		If GenericDisplayXML.Length = 0 Then 'NOTE: If no generic verion is loaded then check for one
			GenericDisplayXML = grdView.GetLayoutString(MidaVan.sgLayoutFormat.sgLayoutBasic)
		End If
		LayoutLoad = False
		strLayoutFile = modCommon.GetStringFromFile(GetAppDataPath & "\" & "DftFormatLayout.xml")
		
		' A result of "ERROR" from GetStringFromFile is treated as meaning no layout file is
		' available.
		If Not strLayoutFile = "ERROR" Then 'Found Layout File - set layout to that
			strLayoutFile = modDesignCommon.SharpGridXMLCleaner(strLayoutFile, False, "Options_Load", False)
			
			' From this point on, any failure jumps to Error_Renamed, which applies the no-layout
			' defaults and returns False. Errors raised before this line are not redirected.
			On Error GoTo Error_Renamed
			' Print settings are stored after a "|PHdr=" marker. For "L...|PHdr=X", CroExp
			' receives "|PHdr=X" and the layout keeps "L...". Without the marker, CroExp stays
			' unassigned when it is passed on.
			iPos2 = InStr(1, strLayoutFile, "|PHdr=", CompareMethod.Text)
			If iPos2 > 0 Then
				CroExp = Mid(strLayoutFile, iPos2)
				strLayoutFile = Microsoft.VisualBasic.Left(strLayoutFile, iPos2 - 1)
			End If
			grdView.LoadLayoutString((strLayoutFile), MidaVan.sgLayoutFormat.sgLayoutBasic)
			Call AddSubtotalsDefaultStyle(grdView)
			' The split-off print section is handed to SharpGridPrintSettings with "GET", together
			' with the grid that has just been loaded.
			CroExp = SharpGridPrintSettings("GET", grdView, CroExp)
			' Rows that came in with the layout are discarded, because GridLoad supplies its own
			' data afterwards.
			grdView.Rows.RemoveAll() 'Take out data added before layout
			grdView.Rows.At(0).AutoSize()
			LayoutLoad = True
			Exit Function
		Else
			grdView.LoadLayoutString(GenericDisplayXML, MidaVan.sgLayoutFormat.sgLayoutBasic)
			Call LayoutNoLoad()
			Exit Function
		End If
		
Error_Renamed: 
		Call LayoutNoLoad()
		LayoutLoad = False
	End Function
	''' <summary>
	''' The grid is rebuilt only when bRefreshData is True. With the default values this method does
	''' nothing.
	''' </summary>
	Public Sub LayoutLoadGeneric(Optional ByVal bRefreshData As Boolean = False, Optional ByVal sLayout As String = "Other") Implements ViewPoint.IFrmViewer.LayoutLoadGeneric
		If bRefreshData Then
			Call GridLoad()
		End If
	End Sub
	''' <summary>
	''' These defaults are applied whenever no layout file is used, either because the file is
	''' missing or because loading it failed.
	''' </summary>
	Private Sub LayoutNoLoad()
        With grdView
            .FitLastColumn = False 'All other options already defined by other generic code
            .GroupByBoxVisible = False
            .GroupByBoxText = "Drag a column header here to group by that column..."
        End With
    End Sub
	''' <summary>
	''' Reverting rebuilds the grid from the layout file, or from the generic layout if there is
	''' none, and generates fresh random rows rather than restoring the previous data.
	''' </summary>
	Public Sub LayoutRevert() Implements ViewPoint.IFrmViewer.LayoutRevert
		
		Call GridLoad()
	End Sub
End Class
