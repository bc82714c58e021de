' Declares the controls of a tabbed Windows Forms dialog and handles its construction and
' teardown. The public WithEvents fields hold the buttons, check boxes, combo boxes, text boxes,
' labels, group boxes and tab pages. The private arrays let other code reach related controls by
' index rather than by separate fields. The constructor runs the base Form setup and then
' InitializeComponent, and Dispose releases the components container before passing control to the
' base Form.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Xml.Schema
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SEQUEL.TemplateWizard
#Region " IMPORTS "
Imports ViewPoint.clsResources
Imports ViewPoint.ModuleConstants
Imports ViewPoint.ModuleDeclares
Imports ViewPoint.ModuleGlobals
Imports ViewPoint.ModuleMDIMenu
Imports ViewPoint.ModuleSharedVariables
Imports ViewPoint.ModuleStartup
#End Region
Partial Friend Class frmObjAtr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clauses on them attach when a
    ''' control is assigned to the field and detach when it is replaced. They are Public, so code
    ''' outside the form can read and change them.
    ''' </summary>
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chkViewXML As System.Windows.Forms.CheckBox
    Public WithEvents _txtText_0 As System.Windows.Forms.TextBox
    Public WithEvents cboUNIQUE As System.Windows.Forms.ComboBox
    Public WithEvents cboALWCPY As System.Windows.Forms.ComboBox
    Public WithEvents cboOpt As System.Windows.Forms.ComboBox
    Public WithEvents cboJTYPE As System.Windows.Forms.ComboBox
    Public WithEvents cboJORDER As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cboDATFMT As System.Windows.Forms.ComboBox
    Public WithEvents cboDATSEP As System.Windows.Forms.ComboBox
    Public WithEvents cboTIMFMT As System.Windows.Forms.ComboBox
    Public WithEvents cboTIMSEP As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents chkIGNDEC As System.Windows.Forms.CheckBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _label1_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _fraAttributes_0 As System.Windows.Forms.GroupBox
    Public WithEvents _tabView As System.Windows.Forms.TabPage
    Public WithEvents rtbSQL As System.Windows.Forms.RichTextBox
    Public WithEvents txtSQLstmt As System.Windows.Forms.TextBox
    Public WithEvents lblSQLsize As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents _fraAttributes_1 As System.Windows.Forms.GroupBox
    Public WithEvents _tabSQL As System.Windows.Forms.TabPage
    Public WithEvents chkTableXML As System.Windows.Forms.CheckBox
    Public WithEvents _txtText_2 As System.Windows.Forms.TextBox
    Public WithEvents _chkEmbeddedView_2 As System.Windows.Forms.CheckBox
    Public WithEvents _cmdBrowseView_2 As System.Windows.Forms.Button
    Public WithEvents _txtLinkedLibrary_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtLinkedName_2 As System.Windows.Forms.TextBox
    Public WithEvents _lblTable_5 As System.Windows.Forms.Label
    Public WithEvents _lblTable_6 As System.Windows.Forms.Label
    Public WithEvents _fraView_1 As System.Windows.Forms.GroupBox
    Public WithEvents _lblTable_0 As System.Windows.Forms.Label
    Public WithEvents _fraAttributes_2 As System.Windows.Forms.GroupBox
    Public WithEvents _tabTable As System.Windows.Forms.TabPage
    Public WithEvents _txtText_3 As System.Windows.Forms.TextBox
    Public WithEvents cboFormCPI As System.Windows.Forms.ComboBox
    Public WithEvents cboFormLPI As System.Windows.Forms.ComboBox
    Public WithEvents txtFormType As System.Windows.Forms.TextBox
    Public WithEvents txtFormOverflow As System.Windows.Forms.TextBox
    Public WithEvents txtFormWidth As System.Windows.Forms.TextBox
    Public WithEvents txtFormLength As System.Windows.Forms.TextBox
    Public WithEvents chkHold As System.Windows.Forms.CheckBox
    Public WithEvents chkSave As System.Windows.Forms.CheckBox
    Public WithEvents txtReportFooting As System.Windows.Forms.TextBox
    Public WithEvents txtCopies As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents _lblReport_9 As System.Windows.Forms.Label
    Public WithEvents _lblReport_7 As System.Windows.Forms.Label
    Public WithEvents _lblReport_6 As System.Windows.Forms.Label
    Public WithEvents _lblReport_5 As System.Windows.Forms.Label
    Public WithEvents _lblReport_4 As System.Windows.Forms.Label

    ''' <summary>
    ''' A class-level Dim is Private. The bounds (2, 0) give a three-row, one-column array of
    ''' Object, indexed (0,0) to (2,0), with every slot starting as Nothing.
    ''' </summary>
    Dim txtDashObj(2, 0) As Object
    ''' <summary>
    ''' VB array bounds are upper indices, so (5) means six slots, 0 to 5. Likewise
    ''' fraAttributes(11) has twelve, lblObjectProp(9) has ten and txtPDF(7) has eight. Each slot is
    ''' Nothing until code stores a control there, so callers must not index a slot that was never
    ''' filled.
    ''' </summary>
    Private chkEmbeddedView(5) As CheckBox
    Private cmdBrowseView(5) As Button
    Private fraAttributes(11) As GroupBox
    Private fraView(5) As GroupBox
    Private lblObjectProp(9) As Label
    Private txtLinkedLibrary(5) As TextBox
    Private txtLinkedName(5) As TextBox
    ''' <summary>
    ''' Friend rather than Private, so code elsewhere in the same assembly can reach these eight
    ''' text boxes.
    ''' </summary>
    Friend txtPDF(7) As TextBox
    Private txtText(6) As TextBox
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it before any
    ''' assignment do not throw.
    ''' </summary>
    Private dashboardGALRINOR As String = ""

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base Form must be constructed before InitializeComponent touches any inherited
        ' members such as Controls.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method during Just My Code debugging.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when the call comes from the finalizer. Then other managed objects
        ' may already be finalized, so the components container is released only on an explicit
        ' Dispose. It may also be Nothing, hence the check.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in both cases so the base Form can release its window handle and child controls.
        MyBase.Dispose(Disposing)
    End Sub

End Class
