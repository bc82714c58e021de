' Declares the controls and state fields of a settings dialog form, builds the form through the
' designer's InitializeComponent, and releases its component container on disposal. Arrays of
' combo boxes, check boxes, buttons and text boxes group related controls by index, and several
' string fields record which library each drop-down list was last filled for.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data


Partial Friend Class frmDefault
	Inherits System.Windows.Forms.Form
	'***************************************************************=
	'                                                               =
	'   HANDLES ALL ADJUSTMENTS OF USER AND DIRECTORY LEVEL DEFAULTS=
	'								 =
	'***************************************************************=
#Region "Variable"

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As ToolTip
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _label2_0 As System.Windows.Forms.Label
	Public WithEvents _label2_1 As System.Windows.Forms.Label
	Public WithEvents _label2_2 As System.Windows.Forms.Label
	Public WithEvents _label2_3 As System.Windows.Forms.Label
	Public WithEvents _label2_4 As System.Windows.Forms.Label
	Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents _lblFieldLabel_4 As System.Windows.Forms.Label
	Friend WithEvents _lblFieldLabel_0 As System.Windows.Forms.Label
	''' <summary>
	''' Font picker dialog kept on the form so it can be shown from its controls.
	''' </summary>
	Public cmnDialogFont As System.Windows.Forms.FontDialog
	Friend WithEvents txtMaxRecs As System.Windows.Forms.TextBox
	Friend WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents _Label1_0 As System.Windows.Forms.Label
	Friend WithEvents fraCRO As GroupBox

	Friend WithEvents HelpProvider1 As HelpProvider
	Friend WithEvents Label13 As Label
	Friend WithEvents Label12 As Label

	Public isLoaded As Boolean
	Public parentForm_Renamed As System.Windows.Forms.Form
	Private sClue As String
	Private sCluePrev As String
	Private curProdLib As String
	''' <summary>
	''' A VB array declared with upper bound n holds n + 1 elements, so cboDesign(6) holds seven
	''' combo boxes at indexes 0 through 6.
	''' </summary>
	Private cboDesign(6) As System.Windows.Forms.ComboBox
	Private cboExecute(2) As System.Windows.Forms.ComboBox
	Private chkPrint(3) As System.Windows.Forms.CheckBox
	Private cmdBrowse(4) As System.Windows.Forms.Button
	Private fraSuppress(2) As System.Windows.Forms.GroupBox
	Private optExcel(2) As System.Windows.Forms.RadioButton
	Private optExecute(2) As System.Windows.Forms.RadioButton
	Private txtPrint(6) As System.Windows.Forms.TextBox
	''' <summary>
	''' Eleven combo boxes, indexes 0 through 10.
	''' </summary>
	Private cboDefault(10) As System.Windows.Forms.ComboBox
	''' <summary>
	''' The library (or file) each drop-down list was last filled for, so a list is fetched again
	''' only when it changed; and flags that stop the upper-casing TextChanged handlers re-entering.
	''' </summary>
	Private sPrevOutQLib, sPrevJobQLib, sPrevJobDLib, sPrevOptLib, sPrevDefMbrQ As String
	Private bInDefaultTextChange, bInExecuteTextChange As Boolean
#End Region

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' The base Form must be constructed before InitializeComponent creates child controls and
		' adds them to it.
		MyBase.New()
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are disposed only on an explicit Dispose call, not from finalization,
		' and the container may be Nothing if the designer created none.
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' The base call runs in every case, so the form's own handle and child controls are still
		' released.
		MyBase.Dispose(Disposing)
	End Sub

End Class
