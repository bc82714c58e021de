Option Strict On
Option Explicit On
Imports SEQUEL.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmOptions
	Inherits System.Windows.Forms.Form

	Implements IFrmViewer

#Region "Windows Form Designer generated code "
	''' <summary>
	''' InitializeComponent must run before any control field is used. Until it does, every control
	''' field here is Nothing.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Contained components are released only on an explicit Dispose. On the finalizer path
		' Disposing is False, and other managed objects may already be finalized.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base form's cleanup, which releases the window handle, runs on both the explicit and
		' the finalizer path.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Assigning a new control to a WithEvents field detaches the Handles clauses from the old
	''' control and attaches them to the new one, so replacing one of these controls at runtime
	''' keeps its handlers.
	''' </summary>
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Line4 As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _Line1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Line1_1 As System.Windows.Forms.Label
	Public WithEvents cboSystems As System.Windows.Forms.ComboBox
	Public WithEvents txtEmail As System.Windows.Forms.TextBox
	Public WithEvents chkEmail As System.Windows.Forms.CheckBox
	Public WithEvents cmdClearRecent As System.Windows.Forms.Button
	Public WithEvents cmdShowCustom As System.Windows.Forms.Button
	Public WithEvents cmdAnimation As System.Windows.Forms.Button
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents chkApplyToAll As System.Windows.Forms.CheckBox
	Friend WithEvents nudRecent As System.Windows.Forms.NumericUpDown
	Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents chkKeepAlive As System.Windows.Forms.CheckBox
	Friend WithEvents chkrepomode As System.Windows.Forms.CheckBox
	Friend WithEvents fraCRO As System.Windows.Forms.GroupBox
#End Region

	Public SystemName As String
	Dim _readyForUserEvents As Boolean

	'attach our data connection

	'save the current productivity library so we can know if it has changed
	Dim curProdLib As String

	' This array contains references to the dynamically generated Field Properties checkboxes
	Dim chkFieldProp(12) As CheckBox
	' This array contains references to the dynamically generated Join Option checkboxes
	Dim chkJoinOpt(2) As CheckBox
	' This array contains references to the dynamically generated Show Option checkboxes
	Dim chkShow(4) As CheckBox
	' This array contains references to the dynamically generated Qualification radio buttons
	Dim optQualification(2) As RadioButton
	' This array contains references to the dynamically generated Qualifier radio buttons
	Dim optQualifier(3) As RadioButton
	' This array contains references to the dynamically generated Sort radio buttons
	Dim optSort(5) As RadioButton
	'This string contains the generic display XML for the generated query spec
	Dim GenericDisplayXML As String = ""

End Class
