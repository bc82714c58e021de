Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports SEQUEL
Imports SEQUEL.TemplateWizard
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Common
Imports SEQUEL.Common.Images
Imports SGML = SEQUEL.Data.SGML
Imports System.ComponentModel

Partial Friend Class frmObjAtr
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Declares the controls and the state fields of a Windows Forms dialog whose class is split
	''' across partial files, so its layout and event handlers are kept apart from these
	''' declarations. The Short constants give fixed tab positions. The public fields can be read
	''' and set by other code in the same assembly, because the class itself is Friend.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' ToolTip1 is Public while the other controls are Friend. Because the class is Friend, neither
	''' kind can be reached from outside the assembly.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declaring the controls WithEvents lets handler methods in the other partial files attach to
    ''' them with a Handles clause instead of calling AddHandler.
    ''' </summary>
    Friend WithEvents _lvwImages_ColumnHeader_6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _label1_1 As System.Windows.Forms.Label
    Friend WithEvents _label1_3 As System.Windows.Forms.Label
    Friend WithEvents _label1_4 As System.Windows.Forms.Label
    Friend WithEvents _label1_5 As System.Windows.Forms.Label
    Friend WithEvents _label1_6 As System.Windows.Forms.Label
    Friend WithEvents _label1_7 As System.Windows.Forms.Label
    Friend WithEvents _label1_2 As System.Windows.Forms.Label
    Friend WithEvents _label1_8 As System.Windows.Forms.Label
    Friend WithEvents _fraAttributes_10 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents grdVariables As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlDashObjects As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
#End Region 
	
	'-Declarations
	Private Const tabView As Short = 0
	''' <summary>
	''' Together with tabView above at 0, these constants run from 0 to 10 with no gaps. There is
	''' one for each tab page field in the designer region, in the same order as those fields are
	''' declared. Adding, removing or moving a page without changing these breaks that match.
	''' </summary>
	Private Const tabSQL As Short = 1
	Private Const tabTable As Short = 2
	Private Const tabReport As Short = 3
	Private Const tabClientReport As Short = 4
	Private Const tabScript As Short = 5
    Private Const tabDashboard As Short = 6
    Private Const tabVariables As Short = 7
	Private Const tabObject As Short = 8
	Private Const tabRemarks As Short = 9
	Private Const tabPDFoverlay As Short = 10
	
	Public mbExplorerAttributes As Boolean
	Private CanMakeChanges As Boolean
	Public showtabs As Short
	Public isLoaded As Boolean
	Private intObjectSpan As Short
	
	Private showUniqueUnionMsg As Boolean
	
	
	''' <summary>
	''' This is declared as a String, unlike the Short tab constants. With Option Strict Off, a
	''' comparison between it and those constants still compiles through implicit conversion.
	''' </summary>
	Public initialTab As String
	
End Class
