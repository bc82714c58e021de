' Declares the designer-managed half of a dialog whose controls are named for grid display
' options: even and odd row colours, merged cells, frozen columns, gridlines, fitting the last
' column, a footer text and numeric fields, plus foreground, background and restore buttons. The
' constructor builds the controls through InitializeComponent, and Dispose releases the component
' container before the base form. Module-level fields hold style and column caches, the current
' field and its data type, and a viewer reference held through an interface.
Option Strict Off
Option Explicit On

Imports System.Collections.Specialized
Imports SEQUEL.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmViewerCfg
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose call; on the finalizer path
		' Disposing is False and they are left alone, since they may already have been finalized.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base form is disposed on both paths, after the container, so its own cleanup still
		' runs when Disposing is False.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a different control to one
    ''' of these fields moves its handlers to that control.
    ''' </summary>
    Public WithEvents cmdRestore As System.Windows.Forms.Button
    Public WithEvents lblMergeCells As System.Windows.Forms.Label
    Public WithEvents _lblOptions_6 As System.Windows.Forms.Label
    Public WithEvents _lblOptions_7 As System.Windows.Forms.Label
    Public WithEvents lblFrozenCols As System.Windows.Forms.Label
    Public WithEvents _lblOptions_11 As System.Windows.Forms.Label
    Public WithEvents clrOdd As System.Windows.Forms.Label
    Public WithEvents clrEven As System.Windows.Forms.Label
    Public WithEvents clrGridlines As System.Windows.Forms.Label
    Public WithEvents chkEvenOdd As System.Windows.Forms.CheckBox
    Public WithEvents chkMergeCells As System.Windows.Forms.CheckBox
    Public WithEvents cboMergeCells As System.Windows.Forms.ComboBox
    Public WithEvents chkFitLastColumn As System.Windows.Forms.CheckBox
    Public WithEvents cboFrozenCols As System.Windows.Forms.ComboBox
    Public WithEvents cboGridLines As System.Windows.Forms.ComboBox
    Public WithEvents _tabOptions_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _lblOptions_0 As System.Windows.Forms.Label
    Public WithEvents _lblOptions_1 As System.Windows.Forms.Label
    Public WithEvents _lblOptions_2 As System.Windows.Forms.Label
    Public WithEvents _lblOptions_3 As System.Windows.Forms.Label
    Public WithEvents _lblOptions_4 As System.Windows.Forms.Label
    Public WithEvents txtFooter As System.Windows.Forms.TextBox
    Public WithEvents cboNumericFields As System.Windows.Forms.ComboBox
    Friend WithEvents btnOdd As System.Windows.Forms.Button
    Friend WithEvents btnGridlines As System.Windows.Forms.Button
    Friend WithEvents btnEven As System.Windows.Forms.Button
    Friend WithEvents btnForeground As System.Windows.Forms.Button
    Friend WithEvents btnBackground As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region
	'Cached values on startup
    Dim cStyleCache, cColCache As StringCollection
    Dim m_ViewMarkers As cViewMarkers
	'this is so repeated changing across columns doesn't
	'initialize the object
    Dim mbInitColCond As Boolean
    Dim mCurField As String
    Dim mCurFieldType As MidaVan.sgDataType
    Dim sglUnPrtX, sglUnPrtY As Single
    Public bFromOptions As Boolean
    ''' <summary>
    ''' Held through the IFrmViewer interface, so any viewer implementing it can be attached; it
    ''' stays Nothing until a caller assigns it.
    ''' </summary>
    Public myFrmViewer As IFrmViewer
    Dim bDragging As Boolean   'this is for manipulating the resize box
End Class
