<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewPointGauge
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim RadialScale1 As ChartFX.WinForms.Gauge.RadialScale = New ChartFX.WinForms.Gauge.RadialScale
        Dim Needle1 As ChartFX.WinForms.Gauge.Needle = New ChartFX.WinForms.Gauge.Needle
        Dim LinearScale1 As ChartFX.WinForms.Gauge.LinearScale = New ChartFX.WinForms.Gauge.LinearScale
        Dim Filler1 As ChartFX.WinForms.Gauge.Filler = New ChartFX.WinForms.Gauge.Filler
        Dim LinearScale2 As ChartFX.WinForms.Gauge.LinearScale = New ChartFX.WinForms.Gauge.LinearScale
        Dim Filler2 As ChartFX.WinForms.Gauge.Filler = New ChartFX.WinForms.Gauge.Filler
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewPointGauge))
        Me.RadialGauge = New ChartFX.WinForms.Gauge.RadialGauge
        Me.VerticalGauge = New ChartFX.WinForms.Gauge.VerticalGauge
        Me.HorizontalGauge = New ChartFX.WinForms.Gauge.HorizontalGauge
        Me.DigitalGauge = New ChartFX.WinForms.Gauge.DigitalPanel
        Me.CustomImage = New ViewPointNetGauge.CustomImageDoubleControl
        Me.MainValueLabel = New SEQUEL.Common.Controls.LabelMovable
        Me.InvalidDataLabel = New System.Windows.Forms.Label
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RadialGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VerticalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorizontalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadialGauge
        '
        Me.RadialGauge.BackColor = System.Drawing.Color.Transparent
        Me.RadialGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadialGauge.Location = New System.Drawing.Point(0, 0)
        Me.RadialGauge.Name = "RadialGauge"
        RadialScale1.AutoScaleInterval = Nothing
        RadialScale1.Bar.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        RadialScale1.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        RadialScale1.Indicators.AddRange(New ChartFX.WinForms.Gauge.Indicator() {Needle1})
        RadialScale1.MaxAlwaysDisplayed = True
        RadialScale1.MinAlwaysDisplayed = True
        Me.RadialGauge.Scales.AddRange(New ChartFX.WinForms.Gauge.RadialScale() {RadialScale1})
        Me.RadialGauge.Size = New System.Drawing.Size(177, 173)
        Me.RadialGauge.TabIndex = 0
        Me.RadialGauge.ToolTipEnabled = False
        Me.RadialGauge.Visible = False
        '
        'VerticalGauge
        '
        Me.VerticalGauge.BackColor = System.Drawing.Color.Transparent
        Me.VerticalGauge.Border.Style = New ChartFX.WinForms.Gauge.LinearBorderStyle("Thermometer02")
        Me.VerticalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VerticalGauge.Location = New System.Drawing.Point(0, 0)
        Me.VerticalGauge.Name = "VerticalGauge"
        LinearScale1.AutoScaleInterval = Nothing
        LinearScale1.Bar.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale1.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale1.Indicators.AddRange(New ChartFX.WinForms.Gauge.Indicator() {Filler1})
        LinearScale1.MaxAlwaysDisplayed = True
        LinearScale1.MinAlwaysDisplayed = True
        Me.VerticalGauge.Scales.AddRange(New ChartFX.WinForms.Gauge.LinearScale() {LinearScale1})
        Me.VerticalGauge.Size = New System.Drawing.Size(177, 173)
        Me.VerticalGauge.TabIndex = 1
        Me.VerticalGauge.ToolTipEnabled = False
        Me.VerticalGauge.Visible = False
        '
        'HorizontalGauge
        '
        Me.HorizontalGauge.BackColor = System.Drawing.Color.Transparent
        Me.HorizontalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HorizontalGauge.Location = New System.Drawing.Point(0, 0)
        Me.HorizontalGauge.Name = "HorizontalGauge"
        LinearScale2.AutoScaleInterval = Nothing
        LinearScale2.Bar.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale2.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale2.Indicators.AddRange(New ChartFX.WinForms.Gauge.Indicator() {Filler2})
        LinearScale2.MaxAlwaysDisplayed = True
        LinearScale2.MinAlwaysDisplayed = True
        Me.HorizontalGauge.Scales.AddRange(New ChartFX.WinForms.Gauge.LinearScale() {LinearScale2})
        Me.HorizontalGauge.Size = New System.Drawing.Size(177, 173)
        Me.HorizontalGauge.TabIndex = 2
        Me.HorizontalGauge.ToolTipEnabled = False
        Me.HorizontalGauge.Visible = False
        '
        'DigitalGauge
        '
        Me.DigitalGauge.Appearance.Color = System.Drawing.Color.Green
        Me.DigitalGauge.Appearance.Style = New ChartFX.WinForms.Gauge.DigitalCharacterStyle("SevenSegments02")
        Me.DigitalGauge.BackColor = System.Drawing.Color.Transparent
        Me.DigitalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DigitalGauge.Location = New System.Drawing.Point(0, 0)
        Me.DigitalGauge.Name = "DigitalGauge"
        Me.DigitalGauge.Size = New System.Drawing.Size(177, 173)
        Me.DigitalGauge.TabIndex = 3
        Me.DigitalGauge.ToolTipEnabled = False
        Me.DigitalGauge.Value = "ABC123"
        '
        'CustomImage
        '
        Me.CustomImage.BackColor = System.Drawing.Color.Transparent
        Me.CustomImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CustomImage.CausesValidation = False
        Me.CustomImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomImage.Enabled = False
        Me.CustomImage.Location = New System.Drawing.Point(0, 0)
        Me.CustomImage.Name = "CustomImage"
        Me.CustomImage.Size = New System.Drawing.Size(177, 173)
        Me.CustomImage.TabIndex = 4
        Me.CustomImage.TabStop = False
        Me.CustomImage.Value = 0
        '
        'MainValueLabel
        '
        Me.MainValueLabel.AutoSize = True
        Me.MainValueLabel.Location = New System.Drawing.Point(0, 0)
        Me.MainValueLabel.Name = "MainValueLabel"
        Me.MainValueLabel.RelativePosition = CType(resources.GetObject("MainValueLabel.RelativePosition"), System.Drawing.PointF)
        Me.MainValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.MainValueLabel.TabIndex = 5
        '
        'InvalidDataLabel
        '
        Me.InvalidDataLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.InvalidDataLabel.AutoSize = True
        Me.InvalidDataLabel.BackColor = System.Drawing.Color.Transparent
        Me.InvalidDataLabel.ForeColor = System.Drawing.Color.Red
        Me.InvalidDataLabel.Location = New System.Drawing.Point(56, 80)
        Me.InvalidDataLabel.Name = "InvalidDataLabel"
        Me.InvalidDataLabel.Size = New System.Drawing.Size(64, 13)
        Me.InvalidDataLabel.TabIndex = 6
        Me.InvalidDataLabel.Text = "Invalid Data"
        Me.InvalidDataLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InvalidDataLabel.Visible = False
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 1000
        '
        'ViewPointGauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.InvalidDataLabel)
        Me.Controls.Add(Me.MainValueLabel)
        Me.Controls.Add(Me.DigitalGauge)
        Me.Controls.Add(Me.HorizontalGauge)
        Me.Controls.Add(Me.VerticalGauge)
        Me.Controls.Add(Me.CustomImage)
        Me.Controls.Add(Me.RadialGauge)
        Me.Name = "ViewPointGauge"
        Me.Size = New System.Drawing.Size(177, 173)
        CType(Me.RadialGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VerticalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorizontalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadialGauge As ChartFX.WinForms.Gauge.RadialGauge
    Friend WithEvents VerticalGauge As ChartFX.WinForms.Gauge.VerticalGauge
    Friend WithEvents HorizontalGauge As ChartFX.WinForms.Gauge.HorizontalGauge
    Friend WithEvents DigitalGauge As ChartFX.WinForms.Gauge.DigitalPanel
    Friend WithEvents CustomImage As ViewPointNetGauge.CustomImageDoubleControl
    Friend WithEvents MainValueLabel As SEQUEL.Common.Controls.LabelMovable
    Friend WithEvents InvalidDataLabel As System.Windows.Forms.Label
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer

End Class
