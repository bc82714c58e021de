Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Module UpgradeSupport
	' Provides functions & objects commonly used by upgraded forms.
	
	Public Function TextWidth(ByRef ctl As System.Windows.Forms.Control, ByRef S As String) As Integer
		' MeasureString returns a Single, and assigning it to an Integer rounds to the nearest
		' whole pixel.
		Using g As System.Drawing.Graphics = ctl.CreateGraphics
			TextWidth = g.MeasureString(S, ctl.Font).Width
		End Using
	End Function
	Public Function TextWidth(ByRef ctl As System.Windows.Forms.Control, ByRef F As System.Drawing.Font, ByRef S As String) As Integer
		Using g As System.Drawing.Graphics = ctl.CreateGraphics
			TextWidth = g.MeasureString(S, F).Width
		End Using
	End Function
	
	Public Function TextHeight(ByRef ctl As System.Windows.Forms.Control, ByRef S As String) As Integer
		Using g As System.Drawing.Graphics = ctl.CreateGraphics
			TextHeight = g.MeasureString(S, ctl.Font).Height
		End Using
	End Function
	Public Function TextHeight(ByRef ctl As System.Windows.Forms.Control, ByRef F As System.Drawing.Font, ByRef S As String) As Integer
		Using g As System.Drawing.Graphics = ctl.CreateGraphics
			TextHeight = g.MeasureString(S, F).Height
		End Using
	End Function
	
	' Calculate the height required to display a string given the width of the control.
	Public Function TextHeightWrapped(ByRef ctl As System.Windows.Forms.Control, ByRef S As String) As Integer
		' The control's width forces wrapping, and 5000 is the height available to the layout
		' area.
		Dim SF As New System.Drawing.SizeF(ctl.Width, 5000)
		Using g As System.Drawing.Graphics = ctl.CreateGraphics
			TextHeightWrapped = g.MeasureString(S, ctl.Font, SF).Height
		End Using
	End Function
	
	
	Public Function ObjPtr(ByVal o As Object) As Object
		' Returns the object itself; no memory address is produced.
		ObjPtr = o
	End Function
	
	
	' Converts a standard RGB color (16777215) to a VB color (clUNsigned Long).
	Public Function ColorToUInt(ByVal color As System.Drawing.Color) As UInteger
		Dim col As Integer
		
		col = 0
		
		
		' ToOle returns system colours with the high bit set, so they come back negative as an
		' Integer.
		col = ColorTranslator.ToOle(color) 'need a negative color
		If col < 0 Then
			' The Long literal keeps this sum out of Integer range limits; for example -1 becomes
			' 4294967295, the same bits read as unsigned.
			ColorToUInt = 4294967295 + col + 1 'make it a unsigned long (VB Color)
		Else
			ColorToUInt = col
		End If
		
		
	End Function
	
	
	'======================================================================================
	' The following interfaces were added to allow other forms to access specific controls
	' on another form.  This should be removed once the forms are combined into one app.
	Public Interface pdfOverlayProps
		
		Default Property txtPDF(ByVal i As Integer) As System.Windows.Forms.TextBox
		Property cboPagesize() As System.Windows.Forms.ComboBox
		Property atrViewObj() As SEQUEL.Data.SEQUELobject
		Property lvwImages() As System.Windows.Forms.ListView
	End Interface
	
End Module

	''' <summary>
	''' Lets other forms reach a viewer's grid, group labels and layout routines without knowing its
	''' concrete form class.
	''' </summary>
	Public Interface IFrmViewer
		ReadOnly Property grdView() As AxMidaVan.AxSGGrid 'View
		Sub ApplyColAttributes(ByVal iCol As Short, Optional ByVal bApply As Boolean = True) 'View
		
		Sub ApplyGroupTotal() 'View
		
		ReadOnly Property lblGrpCalc() As System.Windows.Forms.Label
		ReadOnly Property lblGrpCol() As System.Windows.Forms.Label
		ReadOnly Property lblGrpText() As System.Windows.Forms.Label
		Sub ResizeRows() 'View
		
		Sub LayoutRevert()
		Sub LayoutSave(Optional ByVal bSaveXML As Boolean = True)
		Sub LayoutLoadGeneric(Optional ByVal bRefreshData As Boolean = False, Optional ByVal sLayout As String = "Other")
	End Interface
	
	''' <summary>
	''' Exposes the schedule checkbox and the cboOutq combo box to other forms.
	''' </summary>
	Public Interface IScheduleForm
		ReadOnly Property chkSchedule() As System.Windows.Forms.CheckBox 'ViewSelect
		ReadOnly Property cboOutq() As System.Windows.Forms.ComboBox 'ViewSelect
		ReadOnly Property _optRun_0() As System.Windows.Forms.RadioButton
	End Interface
	
	Public Interface IGraphDataSource
		Function GetGraphData(ByVal Range As SEQUEL.Data.modCommon.DataRangeStruct) As String(,,) ' Grapher
		Sub DeleteAGraph(ByRef gph As frmGrapher) ' Grapher
		Sub CheckLoadedGraphs() ' Grapher
		Sub FillAdditionalOptions() ' Grapher
		Sub drill(ByRef frm As frmGrapher, ByRef intSelRow As Integer) ' Grapher
		Sub runOption(ByRef optNum As Short, Optional ByRef gph As frmGrapher = Nothing) ' Grapher
		Sub regroupData(Optional ByRef passRecordValues As Boolean = False, Optional ByRef gph As frmGrapher = Nothing) ' Grapher
		ReadOnly Property SEQUELobject() As SEQUEL.Data.SEQUELobject
		Property IsVisible() As Boolean
		Property HideDataViewInDashboard() As Boolean
		
	End Interface
