' Fills the attribute form's controls from the object held in atrViewObj, and writes edited client
' report attributes back. The dashboard loaders walk a profile file section by section ("Data",
' "Data1", "Data2", …) and build rows of text boxes in pnlDashObjects, with each box's Tag keeping
' the value as loaded. The table, variable and view loaders map object properties onto text boxes,
' a variables grid and combo box indexes. The view and table loaders also write the display
' definition to a file, test it to set a check box state, and then delete that file. Saving either
' runs host commands (explorer mode) or only updates the in-memory object and flags the designer
' as changed.
Imports System
Imports System.Math
Imports System.Data.Odbc
Imports System.IO
Imports System.Text.RegularExpressions
Imports SEQUEL.Data
Imports System.Environment
Imports Crystal = CrystalDecisions.CrystalReports.Engine
Imports System.Xml.Serialization
Imports SEQUEL.WizImportXLS
Imports SEQUEL.Dashboard
Imports SEQUEL.ShowCase.Import
Imports SEQUEL.DashboardOld
Imports SEQUELTimer.SEQUELTimer

Partial Friend Class frmObjAtr
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Builds one row of three text boxes per dashboard view: name at x=10, library at x=120 and
	''' text at x=230, each 100 wide. Rows are 30 apart starting at y=10, so the third view (index
	''' 2) sits at top 70.
	''' </summary>
	Private Sub LoadDashboardAttributesHost()
		
		' Nothing when the profile has no "Data" section with a View key; in that case no boxes
		' are built.
		Dim DashboardViews() As String = parseDashboardGalrinorHost(Me.dashboardGALRINOR)
		Dim curView As Integer
		Dim tmpText, tmpLibrary, tmpName As String
		
		If DashboardViews Is Nothing = False Then
			' The first index is the column (0 name, 1 library, 2 text) and the second is the row,
			' so the array is 3 by the number of views.
			ReDim txtDashObj(2, DashboardViews.Length - 1)
			For curView = 0 To DashboardViews.Length - 1
				' tmpText, tmpLibrary and tmpName are read after this call as the parsed parts of
				' the view string.
				modCommon.ParseViewName(Me.atrViewObj.SEQUELconnection, DashboardViews(curView), tmpText, tmpLibrary, tmpName, "", "", 0, Nothing, True)
				txtDashObj(0, curView) = New TextBox
				With txtDashObj(0, curView)
					.left = 10
					.top = 10 + (30 * curView)
					.visible = True
					.width = 100
					.text = tmpName
					.tag = tmpName
				End With
				Me.pnlDashObjects.Controls.Add(txtDashObj(0, curView))
				txtDashObj(1, curView) = New TextBox
				With txtDashObj(1, curView)
					.left = 120
					.top = 10 + (30 * curView)
					.visible = True
					.width = 100
					.text = tmpLibrary
					.tag = tmpLibrary
				End With
				Me.pnlDashObjects.Controls.Add(txtDashObj(1, curView))
				txtDashObj(2, curView) = New TextBox
				With txtDashObj(2, curView)
					.left = 230
					.top = 10 + (30 * curView)
					.visible = True
					.width = 100
					.text = tmpText
					.tag = tmpText
				End With
				Me.pnlDashObjects.Controls.Add(txtDashObj(2, curView))
			Next
		End If
	End Sub
	
	''' <summary>
	''' Shows each dashboard repository file in one read-only box spanning the panel. The dashboard
	''' title box is also disabled here.
	''' </summary>
	Private Sub LoadDashboardAttributesRepository()
		
		Dim DashboardRepositories() As String = parseDashboardGalrinorRepository(Me.dashboardGALRINOR)
		Dim curRepository As Integer
		Dim repositoryFile As String
		With Me.txtDashboardTitle
			.Enabled = False
		End With
		If DashboardRepositories Is Nothing = False Then
			curRepository = 0
			repositoryFile = ""
			' Only column 0 is used, so the shared txtDashObj array is resized to 1 by the number
			' of files.
			ReDim txtDashObj(0, DashboardRepositories.Length - 1)
			For curRepository = 0 To DashboardRepositories.Length - 1
				repositoryFile = DashboardRepositories(curRepository)
				txtDashObj(0, curRepository) = New TextBox
				With txtDashObj(0, curRepository)
					.left = 10
					.top = 10 + (30 * curRepository)
					.visible = True
					' Panel width minus 20 leaves a 10-pixel margin on each side, matching the
					' left offset of 10.
					.width = Me.pnlDashObjects.Width - 20
					.text = repositoryFile
					.tag = repositoryFile
					.enabled = False
				End With
				Me.pnlDashObjects.Controls.Add(txtDashObj(0, curRepository))
			Next
		End If
	End Sub
	
	''' <summary>
	''' Same walk as parseDashboardGalrinorHost but reads key RepositoryFile.
	''' </summary>
	Private Function parseDashboardGalrinorRepository(ByVal galrinorFile As String) As String()
		
		Dim retval() As String
		Dim s_Data, tmpString As String
		Dim iCnt, n As Integer
		
		tmpString = ""
		iCnt = 0
		' Sections are tried in order "Data", "Data1", "Data2", and so on. The walk stops at the
		' first section without the key, so any later sections after a gap are never read.
		Do 
			s_Data = "Data"
			If iCnt > 0 Then
				s_Data = s_Data & Trim(CStr(iCnt))
			End If
			
			' The call gets a 50-character buffer, and n is used as the length of the value copied
			' into it. Longer values are cut to fit.
			tmpString = Space(50)
			n = modViewPoint.GetPrivateProfileString(s_Data, "RepositoryFile", "", tmpString, 50, galrinorFile)
			' n is 0 both for a missing key and for an empty value, since the default is "", so an
			' empty value also ends the walk.
			If n = 0 Then Exit Do
			' The array grows by one per value found. If the first section is missing, retval
			' stays Nothing, which both loaders test for.
			ReDim Preserve retval(iCnt)
			retval(iCnt) = tmpString.Substring(0, n)
			iCnt = iCnt + 1
		Loop 
		
		parseDashboardGalrinorRepository = retval
		
	End Function
	
	''' <summary>
	''' Same section walk as the repository parser, but reads the View key. Each value is a view
	''' string that the host loader splits into parts.
	''' </summary>
	Private Function parseDashboardGalrinorHost(ByVal galrinorFile As String) As String()
		
		Dim retval() As String
		Dim s_Data, tmpString As String
		Dim iCnt, n As Integer
		
		tmpString = ""
		iCnt = 0
		Do 
			s_Data = "Data"
			If iCnt > 0 Then
				s_Data = s_Data & Trim(CStr(iCnt))
			End If
			
			tmpString = Space(50)
			n = modViewPoint.GetPrivateProfileString(s_Data, "View", "", tmpString, 50, galrinorFile)
			If n = 0 Then Exit Do
			ReDim Preserve retval(iCnt)
			retval(iCnt) = tmpString.Substring(0, n)
			iCnt = iCnt + 1
		Loop 
		
		parseDashboardGalrinorHost = retval
		
	End Function
	
	Public Sub LoadTableAttributes()
		
		Dim tmpPath As String
		
		' Any statement that fails below is skipped and the load carries on, so one failed lookup
		' leaves that control as it was instead of aborting the tab.
		On Error Resume Next
		
		With Me.atrViewObj
			Me.txtText(2).Text = .TableText
			Me.txtLinkedName(2).Text = .viewName
			' When the view is resolved through the library list, "*LIBL" is shown instead of the
			' stored library.
			If .ViewLibIsLibl = False Then
				Me.txtLinkedLibrary(2).Text = .ViewLibrary
			Else
				Me.txtLinkedLibrary(2).Text = "*LIBL"
			End If
			' The formatted SQL is kept in the embedded check box's Tag rather than shown.
			Me.chkEmbeddedView(2).Tag = modDesignCommon.FormattedSQL(Me.atrViewObj)
			If .ObjectType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table Then
				' The display definition is written to DisplayDefFile only as a probe. Anything
				' read other than "ERROR" marks an existing definition as Indeterminate, and the
				' Tag keeps the same state. The file is then deleted.
				.LoadDisplayXML("")
				tmpPath = .DisplayDefFile
				If modCommon.GetStringFromFile(tmpPath) <> "ERROR" Then
					Me.chkTableXML.Tag = System.Windows.Forms.CheckState.Indeterminate
					Me.chkTableXML.CheckState = System.Windows.Forms.CheckState.Indeterminate
				Else
					Me.chkTableXML.Tag = System.Windows.Forms.CheckState.Unchecked
					Me.chkTableXML.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				modDesignCommon.DeleteFile(tmpPath)
			Else
				' For non-table objects, printing is disabled and the table XML box is hidden.
				Me.cmdPrint.Enabled = False
				Me.chkTableXML.Visible = False
			End If
			' An empty view name or "SQLEXEC" means the table runs embedded SQL, so the link
			' fields are cleared and embedded is checked.
			If Me.mbExplorerAttributes = True Then
				If Len(.viewName) > 0 And .viewName <> "SQLEXEC" Then
					' If the linked view is not found as a *USRSPC object, the frame title gets a
					' marker and the link fields turn red. They stay editable so the link can be
					' corrected.
					If modCommon.ObjectExists(Me.atrConnection, .viewName, .ViewLibrary, "*USRSPC", "", False) = False Then
						Me.fraView(1).Text = Me.fraView(1).Text & " (Object Not Found) "
						Me.txtLinkedName(2).ForeColor = System.Drawing.Color.Red
						Me.txtLinkedLibrary(2).ForeColor = System.Drawing.Color.Red
					End If
					Me.txtLinkedName(2).Enabled = True
					Me.txtLinkedLibrary(2).Enabled = True
					Me.chkEmbeddedView(2).Enabled = False
				Else
					Me.txtLinkedName(2).Text = vbNullString
					Me.txtLinkedLibrary(2).Text = vbNullString
					Me.chkEmbeddedView(2).Enabled = True
					Me.chkEmbeddedView(2).CheckState = System.Windows.Forms.CheckState.Checked
				End If
			Else
				' Outside explorer mode the link fields are locked. Embedded can be toggled only
				' when a real view is linked; otherwise it is forced checked and locked.
				Me.txtLinkedLibrary(2).Enabled = False
				Me.txtLinkedName(2).Enabled = False
				Me.cmdBrowseView(2).Enabled = False
				If Len(.viewName) > 0 And .viewName <> "SQLEXEC" Then
					Me.chkEmbeddedView(2).Enabled = True
				Else
					Me.txtLinkedName(2).Text = vbNullString
					Me.txtLinkedLibrary(2).Text = vbNullString
					Me.chkEmbeddedView(2).CheckState = System.Windows.Forms.CheckState.Checked
					Me.chkEmbeddedView(2).Enabled = False
				End If
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Column 0 holds row labels and each variable gets its own column from 1 up. Rows 0 to 8 hold
	''' name, type, length, prompt, default, integrity rule, omit leading, omit trailing and
	''' extended help.
	''' </summary>
	Private Sub LoadVariableAttributes()
		
		Dim Variable As SEQUEL.Data.SEQUELvariable
		Dim iCol As Short
		
		'set grid columns
		Me.grdVariables.ColumnCount = Me.atrViewObj.SEQUELvariables.count + 1
		Call SetupVariablesGrid()
		' Every variable column gets the same width: 1.5 times the width of ten "X" characters.
		Dim ColumnWidth As Integer = UpgradeSupport.TextWidth(Me, "XXXXXXXXXX") * 1.5
		
		With Me.grdVariables
			
			Dim allowNull As Boolean = True
			Dim omitLeadingInfo As String
			
			' Versions are compared as strings, so "11.15.000000" counts as newer than
			' "11.14.000000".
			If Me.atrViewObj.Syntax = "*SERVER" And Me.atrViewObj.SEQUELconnection.SEQUELVersion > "11.14.000000" Then
				'determine if the object is null capable
				For Each Variable In Me.atrViewObj.SEQUELvariables
					' The object counts as null capable only if no variable has omit-trailing text
					' and each omit-leading value is empty or "Y". When it is, row 6 is relabelled
					' "Null Capable" and row 7 is hidden.
					If Variable.OmitTrailing.Length > 0 Then
						allowNull = False
						Exit For
					End If
					If Variable.OmitLeading.Length > 0 And Variable.OmitLeading <> "Y" Then
						allowNull = False
						Exit For
					End If
				Next
				If allowNull Then
					.Rows(6).Cells(0).Value = "Null Capable"
					.Rows(7).Visible = False
				End If
			End If
			
			For Each Variable In Me.atrViewObj.SEQUELvariables
				' iCol starts at 0, so the first variable lands in column 1, leaving the label
				' column alone.
				iCol = iCol + 1
				
				'set column width
				Me.grdVariables.Columns(iCol).Width = ColumnWidth
				Me.grdVariables.Columns(iCol).SortMode = DataGridViewColumnSortMode.NotSortable
				
				.Rows(0).Cells(iCol).Value = Variable.VariableName
				.Rows(1).Cells(iCol).Value = Variable.VariableTypeA
				.Rows(2).Cells(iCol).Value = Variable.Length
				.Rows(3).Cells(iCol).Value = Variable.PromptText
				.Rows(4).Cells(iCol).Value = Variable.DefaultValue
				.Rows(5).Cells(iCol).Value = Variable.IntegrityRule
				.Rows(6).Cells(iCol).Value = Variable.OmitLeading
				.Rows(7).Cells(iCol).Value = Variable.OmitTrailing
				.Rows(8).Cells(iCol).Value = Variable.ExtendedHelp
				
				' In null-capable mode, row 6 shows "Yes" only when OmitLeading is "Y" and "No"
				' otherwise, replacing the raw value written just above.
				If allowNull And Me.atrViewObj.Syntax = "*SERVER" And Me.atrViewObj.SEQUELconnection.SEQUELVersion > "11.14.000000" Then
					omitLeadingInfo = "No"
					If Variable.OmitLeading = "Y" Then
						omitLeadingInfo = "Yes"
					End If
					.Rows(6).Cells(iCol).Value = omitLeadingInfo
				End If
				
			Next Variable
		End With
		' Whole columns are selected because each column is one variable.
		Me.grdVariables.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
	End Sub
	
	Public Sub LoadViewAttributes()
		
		'*******************************************************************************
		'
		'  Name:   LoadViewAttributes
		'  Inputs: n/a
		'  Return: n/a
		'  Descrp: Loads the view attributes tab
		'
		'*******************************************************************************
		
		Dim FirstLoop As Boolean = True
		
		' Views, client tables and tables show ViewText; every other object type shows ObjectText.
		Select Case Me.atrViewObj.ObjectType
			Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
				txtText(0).Text = Me.atrViewObj.ViewText
			Case Else
				txtText(0).Text = Me.atrViewObj.ObjectText
		End Select
		
		' Each enum value maps to a fixed combo index, so the order of combo items must match
		' these numbers. A value with no case leaves the current selection unchanged.
		Select Case Me.atrViewObj.ExecOptimize
			Case SEQUEL.Data.SEQUELobject.ExecOptimizeEnum.Total
				Me.cboOpt.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecOptimizeEnum.FIRSTIO
				Me.cboOpt.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecOptimizeEnum.MINWAIT
				Me.cboOpt.SelectedIndex = 2
			Case SEQUEL.Data.SEQUELobject.ExecOptimizeEnum.FINISH
				Me.cboOpt.SelectedIndex = 3
		End Select
		
		Select Case Me.atrViewObj.ExecAllowCopy
			Case SEQUEL.Data.SEQUELobject.ExecAllowCopyEnum.IFRQD
				Me.cboALWCPY.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecAllowCopyEnum.YES
				Me.cboALWCPY.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecAllowCopyEnum.NO
				Me.cboALWCPY.SelectedIndex = 2
		End Select
		
		Select Case Me.atrViewObj.ExecJoinType
			Case SEQUEL.Data.SEQUELobject.ExecJoinTypeEnum.INNERJOIN
				Me.cboJTYPE.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecJoinTypeEnum.PARTOUT
				Me.cboJTYPE.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecJoinTypeEnum.ONLYDFT
				Me.cboJTYPE.SelectedIndex = 2
		End Select
		
		Select Case Me.atrViewObj.ExecJoinOrder
			Case SEQUEL.Data.SEQUELobject.ExecJoinOrderEnum.ANYORDER
				Me.cboJORDER.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecJoinOrderEnum.FILEORDER
				Me.cboJORDER.SelectedIndex = 1
		End Select
		
		Select Case Me.atrViewObj.ExecDateSep
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.Slash
				Me.cboDATSEP.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.BLANK
				Me.cboDATSEP.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.Comma
				Me.cboDATSEP.SelectedIndex = 2
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.Job
				Me.cboDATSEP.SelectedIndex = 3
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.HYPHEN
				Me.cboDATSEP.SelectedIndex = 4
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.Period
				Me.cboDATSEP.SelectedIndex = 5
			Case SEQUEL.Data.SEQUELobject.ExecDateSepEnum.none
				Me.cboDATSEP.SelectedIndex = 6
		End Select
		
		Select Case Me.atrViewObj.ExecDateFmt
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.Job
				Me.cboDATFMT.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.USA
				Me.cboDATFMT.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.ISO
				Me.cboDATFMT.SelectedIndex = 2
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.EUR
				Me.cboDATFMT.SelectedIndex = 3
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.JIS
				Me.cboDATFMT.SelectedIndex = 4
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.JUL
				Me.cboDATFMT.SelectedIndex = 5
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.JL1
				Me.cboDATFMT.SelectedIndex = 6
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.Field
				Me.cboDATFMT.SelectedIndex = 7
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.MDY
				Me.cboDATFMT.SelectedIndex = 8
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.DMY
				Me.cboDATFMT.SelectedIndex = 9
			Case SEQUEL.Data.SEQUELobject.ExecDateFormatEnum.YMD
				Me.cboDATFMT.SelectedIndex = 10
		End Select
		
		Select Case Me.atrViewObj.ExecTimeSep
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.Job
				Me.cboTIMSEP.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.BLANK
				Me.cboTIMSEP.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.Comma
				Me.cboTIMSEP.SelectedIndex = 2
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.Colon
				Me.cboTIMSEP.SelectedIndex = 3
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.none
				Me.cboTIMSEP.SelectedIndex = 4
			Case SEQUEL.Data.SEQUELobject.ExecTimeSepEnum.Period
				Me.cboTIMSEP.SelectedIndex = 5
		End Select
		
		Select Case Me.atrViewObj.ExecTimeFmt
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.Job
				Me.cboTIMFMT.SelectedIndex = 0
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.USA
				Me.cboTIMFMT.SelectedIndex = 1
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.ISO
				Me.cboTIMFMT.SelectedIndex = 2
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.EUR
				Me.cboTIMFMT.SelectedIndex = 3
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.JIS
				Me.cboTIMFMT.SelectedIndex = 4
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.HMS
				Me.cboTIMFMT.SelectedIndex = 5
			Case SEQUEL.Data.SEQUELobject.ExecTimeFormatEnum.Field
				Me.cboTIMFMT.SelectedIndex = 6
		End Select
		
		' FirstLoop is True, so the box is checked when ExecIgnDecErr is True and unchecked
		' otherwise.
		Select Case Me.atrViewObj.ExecIgnDecErr
			Case True
				If Me.atrViewObj.ExecIgnDecErr = FirstLoop Then
					Me.chkIGNDEC.CheckState = System.Windows.Forms.CheckState.Checked
				End If
			Case Else
				Me.chkIGNDEC.CheckState = System.Windows.Forms.CheckState.Unchecked
		End Select
		
		' Same write, test and delete probe as for tables. An object without a name cannot have a
		' definition, so it is marked unchecked directly.
		If Len(Me.atrViewObj.ObjectName) > 0 Then
			Me.atrViewObj.LoadDisplayXML("")
			Dim displayFile As String = Me.atrViewObj.DisplayDefFile
			If modCommon.GetStringFromFile(displayFile) <> "ERROR" Then
				Me.chkViewXML.Tag = System.Windows.Forms.CheckState.Indeterminate
				Me.chkViewXML.CheckState = System.Windows.Forms.CheckState.Indeterminate
			Else
				Me.chkViewXML.Tag = System.Windows.Forms.CheckState.Unchecked
				Me.chkViewXML.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			modDesignCommon.DeleteFile(displayFile)
		Else
			Me.chkViewXML.Tag = System.Windows.Forms.CheckState.Unchecked
			Me.chkViewXML.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		' The database combo gets only the object's own database.
		If Me.atrConnection.multiPlatformCapable = True Then
			
			Me.lblDatabase.Visible = True
			Me.cboDatabase.Visible = True
			Me.cboDatabase.Enabled = True
			Me.cboDatabase.Items.Add(Me.atrViewObj.DataBase)
			Me.cboDatabase.Text = Me.atrViewObj.DataBase
			
			If Me.atrConnection.SyntaxEnabled = True Then
				Me.lblSyntax.Visible = True
				Me.cboSyntax.Visible = True
				Me.cboSyntax.Enabled = True
				Me.cboSyntax.Items.Clear()
				' In explorer mode only the current syntax is offered, so it cannot be changed
				' here; otherwise both *SEQUEL and *SERVER are offered.
				If Me.mbExplorerAttributes = True Then
					Me.cboSyntax.Items.Add(Me.atrViewObj.Syntax)
				Else
					Me.cboSyntax.Items.Add("*SEQUEL")
					Me.cboSyntax.Items.Add("*SERVER")
				End If
				Me.cboSyntax.Text = Me.atrViewObj.Syntax
			End If
			
		End If
		
		' Date and time format choices are enabled only when the object's database is "*SEQUEL".
		If Me.atrViewObj.DataBase = "*SEQUEL" Then
			Me.cboDATFMT.Enabled = True
			Me.cboTIMFMT.Enabled = True
		Else
			Me.cboDATFMT.Enabled = False
			Me.cboTIMFMT.Enabled = False
		End If
		
	End Sub
	
	''' <summary>
	''' An embedded view is saved as SQLEXEC in QTEMP and marks the object to run using SQL.
	''' Otherwise the linked name and library are trimmed and upper-cased.
	''' </summary>
	Public Sub SaveClientReportAttributes()
		
		Dim tmp As String
		Dim newName, newLibrary, newText As String
		
		newText = Trim(txtText(4).Text)
		If Me.chkEmbeddedView(4).CheckState = System.Windows.Forms.CheckState.Checked Then
			newName = "SQLEXEC"
			newLibrary = "QTEMP"
			atrViewObj.RunUsingSQL = True
		Else
			newName = UCase(Trim(txtLinkedName(4).Text))
			newLibrary = UCase(Trim(txtLinkedLibrary(4).Text))
		End If
		
		With Me.atrViewObj
			' A linked view is validated and applied with one CHGRPTD command. With names LIB,
			' RPT, VLIB and V and text T, it becomes CHGRPTD REPORT(LIB/RPT) VIEW(VLIB/V)
			' TITLE('T'), with quotes in the text fixed by z_FixQuotes.
			If Me.mbExplorerAttributes Then
				'change the file in the IFS
				If newName <> "SQLEXEC" And Len(newName) > 0 Then
					' Names may contain word characters, $, #, @ and periods; the library may also
					' contain *, which allows values like *LIBL.
					If Not Regex.IsMatch(newName, "^[\w$#@.]+$") Or Not Regex.IsMatch(newLibrary, "^[\w$#@.*]+$") Then
						MsgBox("The view name or library is not valid.", MsgBoxStyle.Exclamation)
						Exit Sub
					End If
					tmp = "CHGRPTD REPORT(" & .ReportLibrary & "/" & .ReportName & ") "
					If newName <> "SQLEXEC" And Len(newName) > 0 Then
						tmp = tmp & "VIEW(" & newLibrary & "/" & newName & ") "
					End If
					tmp = tmp & "TITLE('" & modViewPoint.z_FixQuotes(newText) & "') "
					' A non-zero result means the command failed. The message then depends on
					' whether the failure was an authority error, and the method exits before
					' updating the object.
					If Me.atrConnection.RunAS400Command(tmp, False) <> 0 Then
						modViewPoint.CursorReset(False)
						If modViewPoint.IsAuthorityError Then
							modViewPoint.ShowJobLogMessage("You are not authorized to change report " & .ReportLibrary & "/" & .ReportName & ".", Me.atrConnection.SystemName, Nothing, Nothing)
						Else
							modViewPoint.ShowJobLogMessage("Failed to change report " & .ReportLibrary & "/" & .ReportName & ".", Me.atrConnection.SystemName, Nothing, Nothing)
						End If
						Exit Sub
					End If
				Else
					' Without a linked view, only the text is changed, on the *USRSPC object: the
					' description is cut to 50 characters and the use count is kept. The full text
					' is then saved as extended text.
					If .ReportText <> newText Then
						tmp = "CHGOBJD OBJ(" & .ReportLibrary & "/" & .ReportName & ") OBJTYPE(*USRSPC) TEXT('"
						tmp = tmp & modViewPoint.z_FixQuotes(Strings.Left(newText, 50)) & "') USECOUNT(*NORESET)"
						If Me.atrConnection.RunAS400Command(tmp, False) <> 0 Then
							modViewPoint.CursorReset(False)
							If modViewPoint.IsAuthorityError Then
								modViewPoint.ShowJobLogMessage("You are not authorized to change client report " & .ReportLibrary & "/" & .ReportName & ".", Me.atrConnection.SystemName, Nothing, Nothing)
							Else
								modViewPoint.ShowJobLogMessage("Failed to change client report " & .ReportLibrary & "/" & .ReportName & ".", Me.atrConnection.SystemName, Nothing, Nothing)
							End If
							Exit Sub
						End If
						Call Me.atrViewObj.SaveExtendedText(newText, .ReportLibrary, .ReportName)
					End If
				End If
				' The in-memory text is updated only after any host command has succeeded. The
				' object is then recorded in the recent list.
				If .ReportText <> newText Then
					.ReportText = newText
				End If
				Call modRegistry.SaveRecent(Me.atrViewObj, 0, False)
			Else
				' Designer mode makes no host calls; each real change sets clientReportChanged so
				' the designer knows to save.
				If .ReportText <> newText Then
					.ReportText = newText
					If modViewPoint.objDesigner Is Nothing = False Then
						modViewPoint.objDesigner.clientReportChanged = True
					End If
				End If
				' When TableName is set, the link fields belong to the table, otherwise to the
				' view. "*LIBL" is never stored as a library, so the previous library is kept.
				If Len(.TableName) > 0 Then
					If .TableName <> newName Then
						.TableName = newName
						modViewPoint.objDesigner.clientReportChanged = True
					End If
					If .TableLibrary <> newLibrary And newLibrary <> "*LIBL" Then
						.TableLibrary = newLibrary
						modViewPoint.objDesigner.clientReportChanged = True
					End If
				Else
					If .viewName <> newName Then
						.viewName = newName
						modViewPoint.objDesigner.clientReportChanged = True
					End If
					If .ViewLibrary <> newLibrary And newLibrary <> "*LIBL" Then
						.ViewLibrary = newLibrary
						modViewPoint.objDesigner.clientReportChanged = True
					End If
				End If
			End If
		End With
		
	End Sub
End Class
