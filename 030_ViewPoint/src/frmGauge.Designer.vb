<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGauge
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Gauge As ViewPointNetGauge.ViewPointGauge
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGauge))
        Me.Gauge = New ViewPointNetGauge.ViewPointGauge()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Gauge
        '
        Me.Gauge.BackColor = System.Drawing.SystemColors.Window
        Me.Gauge.BackgroundColor = -2147483643
        Me.Gauge.BorderShown = False
        Me.Gauge.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Gauge.CustomInsideFileName = Nothing
        Me.Gauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gauge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Gauge.ForegroundColor = -2147483630
        Me.Gauge.GaugeStyleString = Nothing
        Me.Gauge.GaugeTypeString = "Radial"
        Me.Gauge.Location = New System.Drawing.Point(0, 0)
        Me.Gauge.MainValue = Nothing
        Me.Gauge.MainValueKey = Nothing
        Me.Gauge.MainValueLabelColor = -2147483630
        Me.Gauge.MainValueLabelFormat = ""
        Me.Gauge.MainValueLabelPositionX = 0.0!
        Me.Gauge.MainValueLabelPositionY = 0.0!
        Me.Gauge.MaxValue = Nothing
        Me.Gauge.MaxValueKey = Nothing
        Me.Gauge.MinValue = Nothing
        Me.Gauge.MinValueKey = Nothing
        Me.Gauge.MousePointer = 1
        Me.Gauge.Name = "Gauge"
        Me.Gauge.OwnerForm = Me
        Me.Gauge.PropertyString = Nothing
        Me.Gauge.ShowMainValueLabel = False
        Me.Gauge.Size = New System.Drawing.Size(152, 131)
        Me.Gauge.TabIndex = 6
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'frmGauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(152, 131)
        Me.Controls.Add(Me.Gauge)
        Me.Cursor = System.Windows.Forms.Cursors.Cross
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(10, 10)
        Me.Name = "frmGauge"
        Me.Text = "frmGauge"
        Me.ResumeLayout(False)

    End Sub


End Class
