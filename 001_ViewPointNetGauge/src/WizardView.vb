Imports ChartFX.WinForms.Gauge
Imports System.ComponentModel
Imports SEQUEL.Common.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class WizardView
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

#Region "Declarations"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BackgroundColorBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BackgroundColor As SEQUEL.Common.Controls.ComboBoxColor
    Friend WithEvents SampleBorder As System.Windows.Forms.Panel
    Friend WithEvents LowValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HighValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorDataGridViewTextBoxColumn As SEQUEL.Common.Controls.DataGridViewColorColumn
    Friend WithEvents PickColor As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents LowValueDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HighValueDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Image As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ImageBitmap As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CustomImageBrowse As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Tab As System.Windows.Forms.TabControl

    Private _controller As WizardViewController
    ''' <summary>
    ''' This event is raised when the wizard view is finished.
    ''' </summary>
    Public Event WizardFinished As WizardFinishedEventHandler
    ''' <summary>
    ''' Keeps track of the last textbox the cursor was in.
    ''' </summary>
    Private _selectedTextBox As TextBox
    ''' <summary>
    ''' Has the user exited the wizard by clicking either the X or the Cancel button.
    ''' </summary>
    Private UserClickedCancel As Boolean
    ''' <summary>
    ''' Determines if the form is in the process of updating; thus, ensuring sample changes don't affect the real gauge.
    ''' </summary>
    Private _isUpdating As Boolean
    ''' <summary>
    ''' Stores the color entered by the user in the color combo-box.
    ''' </summary>
    Private _findColor As Color
    ' WM_MOUSEMOVE message types.
    Const WM_MOUSEMOVE As Integer = 512

#Region " Windows Form Designer "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and managed objects such as
        ' the component container must not be touched then because they may already be finalized.
        ' The components field stays Nothing when the designer adds no non-visual components, so
        ' it is checked before use.
        If disposing AndAlso components IsNot Nothing Then
            ' This disposes every component registered in the designer's container. Controls
            ' placed on the form are not disposed here; the base form disposes them as children.
            components.Dispose()
        End If
        ' This runs whether disposing is True or False, so the base form always releases its
        ' window handle and child controls. Returning early before this line would leak them.
        MyBase.Dispose(disposing)
    End Sub

#End Region
#End Region
End Class
