' Designer half of a Windows Forms prompt dialog that declares its controls, VB6-compatible
' control arrays and the form's working state. The constructor calls the base form constructor,
' then builds the controls through InitializeComponent. Dispose releases the shared components
' container before handing off to the base form.
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdDefault As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdShowSQL As System.Windows.Forms.Button
    Public WithEvents chkSaveVals As System.Windows.Forms.CheckBox
    Public WithEvents _picExtHelp_0 As System.Windows.Forms.PictureBox
    Public WithEvents _cboValue_0 As System.Windows.Forms.ComboBox
    Public WithEvents _txtValue_0 As System.Windows.Forms.TextBox
    Public WithEvents _lblPrompt_0 As System.Windows.Forms.Label
    Public WithEvents _lblSpacing_0 As System.Windows.Forms.Label
    Public WithEvents picPrompt As System.Windows.Forms.Panel
    Public WithEvents picWindow As System.Windows.Forms.Panel
    ''' <summary>
    ''' VB6-compatibility control arrays let a single event handler serve every indexed control in
    ''' the group, receiving the index of the control that raised the event.
    ''' </summary>
    Public WithEvents cboValue As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents cmdMultiCombo As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents lblPrompt As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblSpacing As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents picExtHelp As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Public WithEvents txtValue As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    Public PromptState As Short
    Public SaveVarVals As Boolean
    Public isLoaded As Boolean
    Dim getListFromViewFlag As Boolean
    Dim droppedCboMsg As String
    Dim dblistDataPath As String
    Dim cboValuesWidth As Single 'used in setting width of cboValues
    Public tmpViewObj As SEQUELobject
    Dim setupMultiselectListFlag As Boolean
    Dim screenWorkAreaHeight As Integer

    ''' <summary>
    ''' The helper starts as Nothing, so its WithEvents handlers fire only after an instance is
    ''' assigned.
    ''' </summary>
    Private WithEvents popupHelper As SEQUEL.Data.vbAccelerator.Components.Controls.PopupWindowHelper = Nothing

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False (the finalizer path), managed components are left alone and only
        ' the base cleanup runs.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public PromptedVarCnt As Short
    Public PromptedSetvarCnt As Short
    Public DateFmt As Short 'Contains the date fmt char returned by PC400SF
    Public strDateSep As String
    Dim strDteFmt As String
    Public strAction As String
    Public CanceledPrompt As Boolean

    Public DesignMode_Renamed As Boolean
    Public DependencyPrompt As Boolean

    Dim minWidth As Integer
    Dim minHeight As Integer
    Dim maxWidth As Integer 'use less enabled buttons at top so form ends up narrower
    ''' <summary>
    ''' These per-prompt arrays have no bounds yet and stay Nothing until ReDim sizes them, so
    ''' indexing them earlier throws.
    ''' </summary>
    Dim promptWidth() As Integer
    Dim checkUpperCase() As Boolean
    Dim checkLen() As Boolean
    Dim checkMulti() As Boolean
    Dim listDataQuoted() As Boolean
    ''' <summary>
    ''' Declares a one-element array (index 0 only) whose element starts as Nothing.
    ''' </summary>
    Dim dteValue(0) As HSDateTimePicker
    Dim varData() As varTypeStruct
    ''' <summary>
    ''' In VB.NET both goodQ and badQ are typed String, not just badQ.
    ''' </summary>
    Dim goodQ, badQ As String
    Dim CurrentVarValue As String
    ''' <summary>
    ''' Created with the form, so the list starts empty rather than Nothing.
    ''' </summary>
    Dim tmpChecked As New List(Of Multiselect)
    Dim cboValueinputBuffer As String = String.Empty
    ''' <summary>
    ''' Holds Date.MinValue until first assigned.
    ''' </summary>
    Dim cboValuebufferTimestamp As Date
End Class
