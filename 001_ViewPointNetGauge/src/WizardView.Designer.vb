Partial Class WizardView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 2)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 4)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 6)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 8)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 10)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 12)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WizardView))
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 1)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 2)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 2)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 4)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 1)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 2)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 2)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 4)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 6)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 8)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 10)
        Dim LinearScale1 As ChartFX.WinForms.Gauge.LinearScale = New ChartFX.WinForms.Gauge.LinearScale
        Dim Filler1 As ChartFX.WinForms.Gauge.Filler = New ChartFX.WinForms.Gauge.Filler
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim RadialScale1 As ChartFX.WinForms.Gauge.RadialScale = New ChartFX.WinForms.Gauge.RadialScale
        Dim Needle1 As ChartFX.WinForms.Gauge.Needle = New ChartFX.WinForms.Gauge.Needle
        Dim LinearScale2 As ChartFX.WinForms.Gauge.LinearScale = New ChartFX.WinForms.Gauge.LinearScale
        Dim Filler2 As ChartFX.WinForms.Gauge.Filler = New ChartFX.WinForms.Gauge.Filler
        Me.Banner = New System.Windows.Forms.Panel
        Me.WizardPicture = New System.Windows.Forms.PictureBox
        Me.BannerTextMajor = New System.Windows.Forms.Label
        Me.BannerTextMinor = New System.Windows.Forms.Label
        Me.Tab = New System.Windows.Forms.TabControl
        Me.tabType = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lvwDigital = New System.Windows.Forms.ListView
        Me.imgDigital = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwHorizontal = New System.Windows.Forms.ListView
        Me.imgHorizontal = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwCustom = New System.Windows.Forms.ListView
        Me.imgCustom = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwVertical = New System.Windows.Forms.ListView
        Me.imgVertical = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwRadial = New System.Windows.Forms.ListView
        Me.imgRadial = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optCustom = New System.Windows.Forms.RadioButton
        Me.optDigital = New System.Windows.Forms.RadioButton
        Me.optVertical = New System.Windows.Forms.RadioButton
        Me.optHorizontal = New System.Windows.Forms.RadioButton
        Me.optRadial = New System.Windows.Forms.RadioButton
        Me.tabValues = New System.Windows.Forms.TabPage
        Me.MaxValueInvalid = New System.Windows.Forms.PictureBox
        Me.MinValueInvalid = New System.Windows.Forms.PictureBox
        Me.MainValueInvalid = New System.Windows.Forms.PictureBox
        Me.MaxValueType = New System.Windows.Forms.ComboBox
        Me.WizardConfigurationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MaxValueTypeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MinValueType = New System.Windows.Forms.ComboBox
        Me.MinValueTypeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MainValueType = New System.Windows.Forms.ComboBox
        Me.MainValueTypeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.HorizontalGauge = New ChartFX.WinForms.Gauge.HorizontalGauge
        Me.MaxValueLabel = New System.Windows.Forms.Label
        Me.MaxValueText = New System.Windows.Forms.TextBox
        Me.MinValueLabel = New System.Windows.Forms.Label
        Me.MinValueText = New System.Windows.Forms.TextBox
        Me.MainValueLabel = New System.Windows.Forms.Label
        Me.MainValueText = New System.Windows.Forms.TextBox
        Me.TabFormat = New System.Windows.Forms.TabPage
        Me.BackgroundColor = New SEQUEL.Common.Controls.ComboBoxColor
        Me.BackgroundColorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ShowBorder = New System.Windows.Forms.CheckBox
        Me.BackgroundColorLabel = New System.Windows.Forms.Label
        Me.tabLabels = New System.Windows.Forms.TabPage
        Me.LabelsFormatValue = New ViewPointNetGauge.FormatValue
        Me.ShowGaugeReferenceBar = New System.Windows.Forms.CheckBox
        Me.ShowMainValue = New System.Windows.Forms.CheckBox
        Me.EditLabels = New System.Windows.Forms.Button
        Me.LabelStep = New System.Windows.Forms.TextBox
        Me.LabelStepLabel = New System.Windows.Forms.Label
        Me.ShowLabels = New System.Windows.Forms.CheckBox
        Me.LabelStepError = New System.Windows.Forms.Label
        Me.tabRanges = New System.Windows.Forms.TabPage
        Me.NeedleColor = New System.Windows.Forms.CheckBox
        Me.RangesGrid = New System.Windows.Forms.DataGridView
        Me.LowValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HighValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColorDataGridViewTextBoxColumn = New SEQUEL.Common.Controls.DataGridViewColorColumn
        Me.RangeColorComboBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PickColor = New System.Windows.Forms.DataGridViewButtonColumn
        Me.RangeColorsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabColors = New System.Windows.Forms.TabPage
        Me.CustomColorGroup = New System.Windows.Forms.GroupBox
        Me.ColorsInsideColorSelection = New ViewPointNetGauge.InsideColorSelection
        Me.CustomCapColorLabel = New System.Windows.Forms.Label
        Me.CustomCapColor = New SEQUEL.Common.Controls.ComboBoxColor
        Me.CapColorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CustomIndicatorColorLabel = New System.Windows.Forms.Label
        Me.CustomIndicatorColor = New SEQUEL.Common.Controls.ComboBoxColor
        Me.IndicatorColorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CustomBorderLabel = New System.Windows.Forms.Label
        Me.CustomBorder = New SEQUEL.Common.Controls.ComboBoxColor
        Me.BorderColorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColorScheme = New System.Windows.Forms.ComboBox
        Me.PalatteTypeListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColorSchemeLabel = New System.Windows.Forms.Label
        Me.TabAdvanced = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.tabDigital = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UnlitSegmentTransparency = New System.Windows.Forms.TrackBar
        Me.DigitalFormatValue = New ViewPointNetGauge.FormatValue
        Me.NumberOfSegments = New System.Windows.Forms.TextBox
        Me.DigitalColorsGroup = New System.Windows.Forms.GroupBox
        Me.DigitalInsideColorSelection = New ViewPointNetGauge.InsideColorSelection
        Me.SegmentColor = New SEQUEL.Common.Controls.ComboBoxColor
        Me.SegmentColorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SegmentsLabel = New System.Windows.Forms.Label
        Me.DigitalShowBorder = New System.Windows.Forms.CheckBox
        Me.UnlitSegmentTransparencyLabel = New System.Windows.Forms.Label
        Me.NumberOfSegmentsLabel = New System.Windows.Forms.Label
        Me.tabCustom = New System.Windows.Forms.TabPage
        Me.CustomImageGrid = New System.Windows.Forms.DataGridView
        Me.LowValueDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HighValueDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Image = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.CustomImageListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ImageBitmap = New System.Windows.Forms.DataGridViewImageColumn
        Me.CustomImageBrowse = New System.Windows.Forms.DataGridViewButtonColumn
        Me.CustomImagesDoubleBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DigitalGauge = New ChartFX.WinForms.Gauge.DigitalPanel
        Me.tabImages = New System.Windows.Forms.ImageList(Me.components)
        Me.RadialGauge = New ChartFX.WinForms.Gauge.RadialGauge
        Me.VerticalGauge = New ChartFX.WinForms.Gauge.VerticalGauge
        Me.ShowHelp = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.FinishButton = New System.Windows.Forms.Button
        Me.MainValueSampleLabel = New SEQUEL.Common.Controls.LabelMovable
        Me.SampleBorder = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Banner.SuspendLayout()
        CType(Me.WizardPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab.SuspendLayout()
        Me.tabType.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabValues.SuspendLayout()
        CType(Me.MaxValueInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinValueInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainValueInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardConfigurationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxValueTypeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinValueTypeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainValueTypeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorizontalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFormat.SuspendLayout()
        CType(Me.BackgroundColorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLabels.SuspendLayout()
        Me.tabRanges.SuspendLayout()
        CType(Me.RangesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RangeColorComboBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RangeColorsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColors.SuspendLayout()
        Me.CustomColorGroup.SuspendLayout()
        CType(Me.CapColorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IndicatorColorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BorderColorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PalatteTypeListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAdvanced.SuspendLayout()
        Me.tabDigital.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UnlitSegmentTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DigitalColorsGroup.SuspendLayout()
        CType(Me.SegmentColorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustom.SuspendLayout()
        CType(Me.CustomImageGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomImageListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomImagesDoubleBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadialGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VerticalGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SampleBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.White
        Me.Banner.Controls.Add(Me.WizardPicture)
        Me.Banner.Controls.Add(Me.BannerTextMajor)
        Me.Banner.Controls.Add(Me.BannerTextMinor)
        Me.Banner.Dock = System.Windows.Forms.DockStyle.Top
        Me.Banner.Location = New System.Drawing.Point(0, 0)
        Me.Banner.Name = "Banner"
        Me.Banner.Size = New System.Drawing.Size(498, 66)
        Me.Banner.TabIndex = 11
        '
        'WizardPicture
        '
        Me.WizardPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.WizardPicture.InitialImage = My.Resources.Resources.trafficlight_green
        Me.WizardPicture.Location = New System.Drawing.Point(3, 3)
        Me.WizardPicture.Name = "WizardPicture"
        Me.WizardPicture.Size = New System.Drawing.Size(59, 59)
        Me.WizardPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.WizardPicture.TabIndex = 8
        Me.WizardPicture.TabStop = False
        '
        'BannerTextMajor
        '
        Me.BannerTextMajor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BannerTextMajor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BannerTextMajor.Location = New System.Drawing.Point(68, 9)
        Me.BannerTextMajor.Name = "BannerTextMajor"
        Me.BannerTextMajor.Size = New System.Drawing.Size(422, 17)
        Me.BannerTextMajor.TabIndex = 7
        '
        'BannerTextMinor
        '
        Me.BannerTextMinor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BannerTextMinor.Location = New System.Drawing.Point(83, 26)
        Me.BannerTextMinor.Name = "BannerTextMinor"
        Me.BannerTextMinor.Size = New System.Drawing.Size(407, 36)
        Me.BannerTextMinor.TabIndex = 6
        '
        'Tab
        '
        Me.Tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tab.Controls.Add(Me.tabType)
        Me.Tab.Controls.Add(Me.tabValues)
        Me.Tab.Controls.Add(Me.TabFormat)
        Me.Tab.Controls.Add(Me.tabLabels)
        Me.Tab.Controls.Add(Me.tabRanges)
        Me.Tab.Controls.Add(Me.tabColors)
        Me.Tab.Controls.Add(Me.TabAdvanced)
        Me.Tab.Controls.Add(Me.tabDigital)
        Me.Tab.Controls.Add(Me.tabCustom)
        Me.HelpProvider1.SetHelpKeyword(Me.Tab, "47")
        Me.HelpProvider1.SetHelpNavigator(Me.Tab, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Tab.HotTrack = True
        Me.Tab.Location = New System.Drawing.Point(-5, 44)
        Me.Tab.Name = "Tab"
        Me.Tab.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.Tab, False)
        Me.Tab.Size = New System.Drawing.Size(508, 278)
        Me.Tab.TabIndex = 13
        '
        'tabType
        '
        Me.tabType.BackColor = System.Drawing.Color.Gainsboro
        Me.tabType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabType.Controls.Add(Me.Panel2)
        Me.tabType.Controls.Add(Me.GroupBox1)
        Me.tabType.ImageIndex = 0
        Me.tabType.Location = New System.Drawing.Point(4, 22)
        Me.tabType.Name = "tabType"
        Me.tabType.Padding = New System.Windows.Forms.Padding(3)
        Me.tabType.Size = New System.Drawing.Size(500, 252)
        Me.tabType.TabIndex = 0
        Me.tabType.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lvwDigital)
        Me.Panel2.Controls.Add(Me.lvwHorizontal)
        Me.Panel2.Controls.Add(Me.lvwCustom)
        Me.Panel2.Controls.Add(Me.lvwVertical)
        Me.Panel2.Controls.Add(Me.lvwRadial)
        Me.Panel2.Location = New System.Drawing.Point(156, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(333, 235)
        Me.Panel2.TabIndex = 3
        '
        'lvwDigital
        '
        Me.lvwDigital.HideSelection = False
        ListViewItem1.Tag = "SevenSegments01"
        ListViewItem2.Tag = "SevenSegments02"
        ListViewItem3.Tag = "FourteenSegments01"
        ListViewItem4.Tag = "FourteenSegments02"
        ListViewItem5.Tag = "LED07"
        ListViewItem6.Tag = "LED02"
        ListViewItem7.Tag = "LED01"
        Me.lvwDigital.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7})
        Me.lvwDigital.LargeImageList = Me.imgDigital
        Me.lvwDigital.Location = New System.Drawing.Point(5, 92)
        Me.lvwDigital.Margin = New System.Windows.Forms.Padding(1)
        Me.lvwDigital.MultiSelect = False
        Me.lvwDigital.Name = "lvwDigital"
        Me.lvwDigital.Size = New System.Drawing.Size(128, 89)
        Me.lvwDigital.TabIndex = 6
        Me.lvwDigital.TileSize = New System.Drawing.Size(248, 72)
        Me.lvwDigital.UseCompatibleStateImageBehavior = False
        Me.lvwDigital.Visible = False
        '
        'imgDigital
        '
        Me.imgDigital.ImageStream = CType(resources.GetObject("imgDigital.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDigital.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDigital.Images.SetKeyName(0, "SevenSegments01.bmp")
        Me.imgDigital.Images.SetKeyName(1, "SevenSegments01a.bmp")
        Me.imgDigital.Images.SetKeyName(2, "SevenSegments02.bmp")
        Me.imgDigital.Images.SetKeyName(3, "SevenSegments02a.bmp")
        Me.imgDigital.Images.SetKeyName(4, "NewDigital1.bmp")
        Me.imgDigital.Images.SetKeyName(5, "NewDigital1a.bmp")
        Me.imgDigital.Images.SetKeyName(6, "NewDigital2.bmp")
        Me.imgDigital.Images.SetKeyName(7, "NewDigital2a.bmp")
        Me.imgDigital.Images.SetKeyName(8, "NewDigital3.bmp")
        Me.imgDigital.Images.SetKeyName(9, "NewDigital3a.bmp")
        Me.imgDigital.Images.SetKeyName(10, "NewDigital4.bmp")
        Me.imgDigital.Images.SetKeyName(11, "NewDigital4a.bmp")
        Me.imgDigital.Images.SetKeyName(12, "NewDigital5.bmp")
        Me.imgDigital.Images.SetKeyName(13, "NewDigital5a.bmp")
        '
        'lvwHorizontal
        '
        Me.lvwHorizontal.HideSelection = False
        ListViewItem8.Tag = "LinearBorder12"
        ListViewItem9.Tag = "LinearBorder11"
        ListViewItem10.Tag = "Thermometer02"
        Me.lvwHorizontal.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem8, ListViewItem9, ListViewItem10})
        Me.lvwHorizontal.LargeImageList = Me.imgHorizontal
        Me.lvwHorizontal.Location = New System.Drawing.Point(135, 0)
        Me.lvwHorizontal.Margin = New System.Windows.Forms.Padding(1)
        Me.lvwHorizontal.MultiSelect = False
        Me.lvwHorizontal.Name = "lvwHorizontal"
        Me.lvwHorizontal.Size = New System.Drawing.Size(128, 89)
        Me.lvwHorizontal.TabIndex = 4
        Me.lvwHorizontal.TileSize = New System.Drawing.Size(248, 72)
        Me.lvwHorizontal.UseCompatibleStateImageBehavior = False
        Me.lvwHorizontal.Visible = False
        '
        'imgHorizontal
        '
        Me.imgHorizontal.ImageStream = CType(resources.GetObject("imgHorizontal.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHorizontal.TransparentColor = System.Drawing.Color.Transparent
        Me.imgHorizontal.Images.SetKeyName(0, "LinearBorder12.bmp")
        Me.imgHorizontal.Images.SetKeyName(1, "LinearBorder12a.bmp")
        Me.imgHorizontal.Images.SetKeyName(2, "LinearBorder12.bmp")
        Me.imgHorizontal.Images.SetKeyName(3, "LinearBorder12a.bmp")
        Me.imgHorizontal.Images.SetKeyName(4, "Thermometer02.bmp")
        Me.imgHorizontal.Images.SetKeyName(5, "Thermometer02a.bmp")
        '
        'lvwCustom
        '
        Me.lvwCustom.HideSelection = False
        ListViewItem11.Tag = "Stoplight"
        ListViewItem12.Tag = "Semaphore"
        ListViewItem13.Tag = "Custom"
        Me.lvwCustom.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem11, ListViewItem12, ListViewItem13})
        Me.lvwCustom.LargeImageList = Me.imgCustom
        Me.lvwCustom.Location = New System.Drawing.Point(135, 92)
        Me.lvwCustom.Margin = New System.Windows.Forms.Padding(1)
        Me.lvwCustom.MultiSelect = False
        Me.lvwCustom.Name = "lvwCustom"
        Me.lvwCustom.Size = New System.Drawing.Size(128, 89)
        Me.lvwCustom.TabIndex = 7
        Me.lvwCustom.TileSize = New System.Drawing.Size(248, 72)
        Me.lvwCustom.UseCompatibleStateImageBehavior = False
        Me.lvwCustom.Visible = False
        '
        'imgCustom
        '
        Me.imgCustom.ImageStream = CType(resources.GetObject("imgCustom.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgCustom.TransparentColor = System.Drawing.Color.Transparent
        Me.imgCustom.Images.SetKeyName(0, "StopLight.bmp")
        Me.imgCustom.Images.SetKeyName(1, "StopLighta.bmp")
        Me.imgCustom.Images.SetKeyName(2, "Semaphore.bmp")
        Me.imgCustom.Images.SetKeyName(3, "Semaphorea.bmp")
        Me.imgCustom.Images.SetKeyName(4, "Custom.bmp")
        Me.imgCustom.Images.SetKeyName(5, "Customa.bmp")
        '
        'lvwVertical
        '
        Me.lvwVertical.HideSelection = False
        ListViewItem14.Tag = "LinearBorder12"
        ListViewItem15.Tag = "LinearBorder11"
        ListViewItem16.Tag = "Thermometer02"
        Me.lvwVertical.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem14, ListViewItem15, ListViewItem16})
        Me.lvwVertical.LargeImageList = Me.imgVertical
        Me.lvwVertical.Location = New System.Drawing.Point(265, 0)
        Me.lvwVertical.Margin = New System.Windows.Forms.Padding(1)
        Me.lvwVertical.MultiSelect = False
        Me.lvwVertical.Name = "lvwVertical"
        Me.lvwVertical.Size = New System.Drawing.Size(128, 89)
        Me.lvwVertical.TabIndex = 5
        Me.lvwVertical.TileSize = New System.Drawing.Size(248, 72)
        Me.lvwVertical.UseCompatibleStateImageBehavior = False
        Me.lvwVertical.Visible = False
        '
        'imgVertical
        '
        Me.imgVertical.ImageStream = CType(resources.GetObject("imgVertical.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgVertical.TransparentColor = System.Drawing.Color.Transparent
        Me.imgVertical.Images.SetKeyName(0, "vLinearBorder12.bmp")
        Me.imgVertical.Images.SetKeyName(1, "vLinearBorder12a.bmp")
        Me.imgVertical.Images.SetKeyName(2, "vLinearBorder11.bmp")
        Me.imgVertical.Images.SetKeyName(3, "vLinearBorder11a.bmp")
        Me.imgVertical.Images.SetKeyName(4, "vThermometer02.bmp")
        Me.imgVertical.Images.SetKeyName(5, "vThermometer02a.bmp")
        '
        'lvwRadial
        '
        Me.lvwRadial.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwRadial.HideSelection = False
        ListViewItem17.StateImageIndex = 0
        ListViewItem17.Tag = "CircularBorder01"
        ListViewItem18.StateImageIndex = 0
        ListViewItem18.Tag = "CircularBorder07"
        ListViewItem19.StateImageIndex = 0
        ListViewItem19.Tag = "SemiCircularBorder04"
        ListViewItem20.StateImageIndex = 0
        ListViewItem20.Tag = "SemiCircularBorder07"
        ListViewItem21.StateImageIndex = 0
        ListViewItem21.Tag = "RectangularBorder01"
        ListViewItem22.StateImageIndex = 0
        ListViewItem22.Tag = "RectangularBorder02"
        Me.lvwRadial.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22})
        Me.lvwRadial.LargeImageList = Me.imgRadial
        Me.lvwRadial.Location = New System.Drawing.Point(5, 1)
        Me.lvwRadial.Margin = New System.Windows.Forms.Padding(1)
        Me.lvwRadial.MultiSelect = False
        Me.lvwRadial.Name = "lvwRadial"
        Me.lvwRadial.ShowGroups = False
        Me.lvwRadial.Size = New System.Drawing.Size(128, 89)
        Me.lvwRadial.TabIndex = 3
        Me.lvwRadial.TileSize = New System.Drawing.Size(248, 72)
        Me.lvwRadial.UseCompatibleStateImageBehavior = False
        Me.lvwRadial.Visible = False
        '
        'imgRadial
        '
        Me.imgRadial.ImageStream = CType(resources.GetObject("imgRadial.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgRadial.TransparentColor = System.Drawing.Color.Transparent
        Me.imgRadial.Images.SetKeyName(0, "RadialCircularBorder01.bmp")
        Me.imgRadial.Images.SetKeyName(1, "RadialCircularBorder01a.bmp")
        Me.imgRadial.Images.SetKeyName(2, "RadialCircularBorder07.bmp")
        Me.imgRadial.Images.SetKeyName(3, "RadialCircularBorder07a.bmp")
        Me.imgRadial.Images.SetKeyName(4, "SemiCircularBorder04.bmp")
        Me.imgRadial.Images.SetKeyName(5, "SemiCircularBorder04a.bmp")
        Me.imgRadial.Images.SetKeyName(6, "SemiCircularBorder07.bmp")
        Me.imgRadial.Images.SetKeyName(7, "SemiCircularBorder07a.bmp")
        Me.imgRadial.Images.SetKeyName(8, "RectangularBorder01.bmp")
        Me.imgRadial.Images.SetKeyName(9, "RectangularBorder01a.bmp")
        Me.imgRadial.Images.SetKeyName(10, "RectangularBorder02.bmp")
        Me.imgRadial.Images.SetKeyName(11, "RectangularBorder02a.bmp")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.optCustom)
        Me.GroupBox1.Controls.Add(Me.optDigital)
        Me.GroupBox1.Controls.Add(Me.optVertical)
        Me.GroupBox1.Controls.Add(Me.optHorizontal)
        Me.GroupBox1.Controls.Add(Me.optRadial)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(146, 239)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'optCustom
        '
        Me.optCustom.AutoSize = True
        Me.optCustom.Location = New System.Drawing.Point(9, 111)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(14, 13)
        Me.optCustom.TabIndex = 5
        Me.optCustom.TabStop = True
        Me.optCustom.UseVisualStyleBackColor = True
        '
        'optDigital
        '
        Me.optDigital.AutoSize = True
        Me.optDigital.Location = New System.Drawing.Point(9, 88)
        Me.optDigital.Name = "optDigital"
        Me.optDigital.Size = New System.Drawing.Size(14, 13)
        Me.optDigital.TabIndex = 4
        Me.optDigital.TabStop = True
        Me.optDigital.UseVisualStyleBackColor = True
        '
        'optVertical
        '
        Me.optVertical.AutoSize = True
        Me.optVertical.Location = New System.Drawing.Point(9, 65)
        Me.optVertical.Name = "optVertical"
        Me.optVertical.Size = New System.Drawing.Size(14, 13)
        Me.optVertical.TabIndex = 3
        Me.optVertical.TabStop = True
        Me.optVertical.UseVisualStyleBackColor = True
        '
        'optHorizontal
        '
        Me.optHorizontal.AutoSize = True
        Me.optHorizontal.Location = New System.Drawing.Point(9, 42)
        Me.optHorizontal.Name = "optHorizontal"
        Me.optHorizontal.Size = New System.Drawing.Size(14, 13)
        Me.optHorizontal.TabIndex = 2
        Me.optHorizontal.TabStop = True
        Me.optHorizontal.UseVisualStyleBackColor = True
        '
        'optRadial
        '
        Me.optRadial.AutoSize = True
        Me.optRadial.Checked = True
        Me.optRadial.Location = New System.Drawing.Point(9, 19)
        Me.optRadial.Name = "optRadial"
        Me.optRadial.Size = New System.Drawing.Size(14, 13)
        Me.optRadial.TabIndex = 1
        Me.optRadial.TabStop = True
        Me.optRadial.UseVisualStyleBackColor = True
        '
        'tabValues
        '
        Me.tabValues.BackColor = System.Drawing.Color.Gainsboro
        Me.tabValues.Controls.Add(Me.MaxValueInvalid)
        Me.tabValues.Controls.Add(Me.MinValueInvalid)
        Me.tabValues.Controls.Add(Me.MainValueInvalid)
        Me.tabValues.Controls.Add(Me.MaxValueType)
        Me.tabValues.Controls.Add(Me.MinValueType)
        Me.tabValues.Controls.Add(Me.MainValueType)
        Me.tabValues.Controls.Add(Me.MaxValueLabel)
        Me.tabValues.Controls.Add(Me.MaxValueText)
        Me.tabValues.Controls.Add(Me.MinValueLabel)
        Me.tabValues.Controls.Add(Me.MinValueText)
        Me.tabValues.Controls.Add(Me.MainValueLabel)
        Me.tabValues.Controls.Add(Me.MainValueText)
        Me.tabValues.ImageIndex = 1
        Me.tabValues.Location = New System.Drawing.Point(4, 22)
        Me.tabValues.Name = "tabValues"
        Me.tabValues.Padding = New System.Windows.Forms.Padding(3)
        Me.tabValues.Size = New System.Drawing.Size(500, 252)
        Me.tabValues.TabIndex = 1
        Me.tabValues.UseVisualStyleBackColor = True
        '
        'MaxValueInvalid
        '
        Me.MaxValueInvalid.Image = My.Resources.Resources.red_semaphore
        Me.MaxValueInvalid.Location = New System.Drawing.Point(475, 67)
        Me.MaxValueInvalid.Name = "MaxValueInvalid"
        Me.MaxValueInvalid.Size = New System.Drawing.Size(16, 21)
        Me.MaxValueInvalid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.MaxValueInvalid.TabIndex = 11
        Me.MaxValueInvalid.TabStop = False
        Me.MaxValueInvalid.Visible = False
        '
        'MinValueInvalid
        '
        Me.MinValueInvalid.Image = My.Resources.Resources.red_semaphore
        Me.MinValueInvalid.Location = New System.Drawing.Point(475, 42)
        Me.MinValueInvalid.Name = "MinValueInvalid"
        Me.MinValueInvalid.Size = New System.Drawing.Size(16, 20)
        Me.MinValueInvalid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.MinValueInvalid.TabIndex = 10
        Me.MinValueInvalid.TabStop = False
        Me.MinValueInvalid.Visible = False
        '
        'MainValueInvalid
        '
        Me.MainValueInvalid.Image = My.Resources.Resources.red_semaphore
        Me.MainValueInvalid.Location = New System.Drawing.Point(475, 16)
        Me.MainValueInvalid.Name = "MainValueInvalid"
        Me.MainValueInvalid.Size = New System.Drawing.Size(16, 20)
        Me.MainValueInvalid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.MainValueInvalid.TabIndex = 9
        Me.MainValueInvalid.TabStop = False
        Me.MainValueInvalid.Visible = False
        '
        'MaxValueType
        '
        Me.MaxValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "MaxValueType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MaxValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.WizardConfigurationBindingSource, "MaxValuetype", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MaxValueType.DataSource = Me.MaxValueTypeBindingSource
        Me.MaxValueType.Enabled = False
        Me.MaxValueType.FormattingEnabled = True
        Me.MaxValueType.Location = New System.Drawing.Point(396, 67)
        Me.MaxValueType.Name = "MaxValueType"
        Me.MaxValueType.Size = New System.Drawing.Size(76, 21)
        Me.MaxValueType.TabIndex = 8
        '
        'WizardConfigurationBindingSource
        '
        Me.WizardConfigurationBindingSource.DataSource = GetType(ViewPointNetGauge.WizardConfiguration)
        '
        'MaxValueTypeBindingSource
        '
        Me.MaxValueTypeBindingSource.DataSource = GetType(ViewPointNetGauge.SummaryTypeList)
        '
        'MinValueType
        '
        Me.MinValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "MinValueType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MinValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.WizardConfigurationBindingSource, "MinValueType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MinValueType.DataSource = Me.MinValueTypeBindingSource
        Me.MinValueType.Enabled = False
        Me.MinValueType.FormattingEnabled = True
        Me.MinValueType.Location = New System.Drawing.Point(396, 42)
        Me.MinValueType.Name = "MinValueType"
        Me.MinValueType.Size = New System.Drawing.Size(76, 21)
        Me.MinValueType.TabIndex = 7
        '
        'MinValueTypeBindingSource
        '
        Me.MinValueTypeBindingSource.DataSource = GetType(ViewPointNetGauge.SummaryTypeList)
        '
        'MainValueType
        '
        Me.MainValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "MainValueType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MainValueType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.WizardConfigurationBindingSource, "MainValueType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MainValueType.DataSource = Me.MainValueTypeBindingSource
        Me.MainValueType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MainValueType.Enabled = False
        Me.MainValueType.FormattingEnabled = True
        Me.MainValueType.Location = New System.Drawing.Point(396, 16)
        Me.MainValueType.Name = "MainValueType"
        Me.MainValueType.Size = New System.Drawing.Size(76, 21)
        Me.MainValueType.TabIndex = 6
        '
        'MainValueTypeBindingSource
        '
        Me.MainValueTypeBindingSource.DataSource = GetType(ViewPointNetGauge.SummaryTypeList)
        '
        'HorizontalGauge
        '
        Me.HorizontalGauge.BackColor = System.Drawing.Color.Transparent
        Me.HorizontalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HorizontalGauge.Location = New System.Drawing.Point(0, 0)
        Me.HorizontalGauge.Name = "HorizontalGauge"
        LinearScale1.AutoScaleInterval = Nothing
        LinearScale1.Bar.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale1.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale1.Indicators.AddRange(New ChartFX.WinForms.Gauge.Indicator() {Filler1})
        LinearScale1.MaxAlwaysDisplayed = True
        LinearScale1.MinAlwaysDisplayed = True
        Me.HorizontalGauge.Scales.AddRange(New ChartFX.WinForms.Gauge.LinearScale() {LinearScale1})
        Me.HorizontalGauge.Size = New System.Drawing.Size(38, 27)
        Me.HorizontalGauge.TabIndex = 30
        Me.HorizontalGauge.TabStop = False
        Me.HorizontalGauge.ToolTipEnabled = False
        Me.HorizontalGauge.Visible = False
        '
        'MaxValueLabel
        '
        Me.MaxValueLabel.AutoSize = True
        Me.MaxValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaxValueLabel.Location = New System.Drawing.Point(11, 71)
        Me.MaxValueLabel.Name = "MaxValueLabel"
        Me.MaxValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.MaxValueLabel.TabIndex = 4
        '
        'MaxValueText
        '
        Me.MaxValueText.AcceptsTab = True
        Me.MaxValueText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.WizardConfigurationBindingSource, "MaxValue", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MaxValueText.Location = New System.Drawing.Point(66, 68)
        Me.MaxValueText.Name = "MaxValueText"
        Me.MaxValueText.Size = New System.Drawing.Size(324, 20)
        Me.MaxValueText.TabIndex = 5
        '
        'MinValueLabel
        '
        Me.MinValueLabel.AutoSize = True
        Me.MinValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.MinValueLabel.Location = New System.Drawing.Point(11, 45)
        Me.MinValueLabel.Name = "MinValueLabel"
        Me.MinValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.MinValueLabel.TabIndex = 2
        '
        'MinValueText
        '
        Me.MinValueText.AcceptsTab = True
        Me.MinValueText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.WizardConfigurationBindingSource, "MinValue", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MinValueText.Location = New System.Drawing.Point(66, 42)
        Me.MinValueText.Name = "MinValueText"
        Me.MinValueText.Size = New System.Drawing.Size(324, 20)
        Me.MinValueText.TabIndex = 3
        '
        'MainValueLabel
        '
        Me.MainValueLabel.AutoSize = True
        Me.MainValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.MainValueLabel.Location = New System.Drawing.Point(11, 20)
        Me.MainValueLabel.Name = "MainValueLabel"
        Me.MainValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.MainValueLabel.TabIndex = 0
        '
        'MainValueText
        '
        Me.MainValueText.AcceptsTab = True
        Me.MainValueText.BackColor = System.Drawing.SystemColors.Window
        Me.MainValueText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.WizardConfigurationBindingSource, "MainValue", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MainValueText.Location = New System.Drawing.Point(66, 17)
        Me.MainValueText.Name = "MainValueText"
        Me.MainValueText.Size = New System.Drawing.Size(324, 20)
        Me.MainValueText.TabIndex = 1
        '
        'TabFormat
        '
        Me.TabFormat.Controls.Add(Me.BackgroundColor)
        Me.TabFormat.Controls.Add(Me.ShowBorder)
        Me.TabFormat.Controls.Add(Me.BackgroundColorLabel)
        Me.TabFormat.Location = New System.Drawing.Point(4, 22)
        Me.TabFormat.Name = "TabFormat"
        Me.TabFormat.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFormat.Size = New System.Drawing.Size(500, 252)
        Me.TabFormat.TabIndex = 8
        Me.TabFormat.Text = "Format"
        Me.TabFormat.UseVisualStyleBackColor = True
        '
        'BackgroundColor
        '
        Me.BackgroundColor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "BackgroundColor", True))
        Me.BackgroundColor.DataSource = Me.BackgroundColorBindingSource
        Me.BackgroundColor.DisplayMember = "DisplayName"
        Me.BackgroundColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BackgroundColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BackgroundColor.FormattingEnabled = True
        Me.BackgroundColor.Location = New System.Drawing.Point(107, 7)
        Me.BackgroundColor.Name = "BackgroundColor"
        Me.BackgroundColor.Size = New System.Drawing.Size(129, 21)
        Me.BackgroundColor.TabIndex = 1
        '
        'BackgroundColorBindingSource
        '
        Me.BackgroundColorBindingSource.DataSource = GetType(ViewPointNetGauge.ColorListWithDefault)
        '
        'ShowBorder
        '
        Me.ShowBorder.AutoSize = True
        Me.ShowBorder.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "ShowExternalBorder", True))
        Me.ShowBorder.Location = New System.Drawing.Point(9, 35)
        Me.ShowBorder.Name = "ShowBorder"
        Me.ShowBorder.Size = New System.Drawing.Size(87, 17)
        Me.ShowBorder.TabIndex = 2
        Me.ShowBorder.Text = "Show Border"
        Me.ShowBorder.UseVisualStyleBackColor = True
        '
        'BackgroundColorLabel
        '
        Me.BackgroundColorLabel.AutoSize = True
        Me.BackgroundColorLabel.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundColorLabel.Location = New System.Drawing.Point(6, 10)
        Me.BackgroundColorLabel.Name = "BackgroundColorLabel"
        Me.BackgroundColorLabel.Size = New System.Drawing.Size(95, 13)
        Me.BackgroundColorLabel.TabIndex = 0
        Me.BackgroundColorLabel.Text = "Background Color:"
        '
        'tabLabels
        '
        Me.tabLabels.BackColor = System.Drawing.Color.Gainsboro
        Me.tabLabels.Controls.Add(Me.LabelsFormatValue)
        Me.tabLabels.Controls.Add(Me.ShowGaugeReferenceBar)
        Me.tabLabels.Controls.Add(Me.ShowMainValue)
        Me.tabLabels.Controls.Add(Me.EditLabels)
        Me.tabLabels.Controls.Add(Me.LabelStep)
        Me.tabLabels.Controls.Add(Me.LabelStepLabel)
        Me.tabLabels.Controls.Add(Me.ShowLabels)
        Me.tabLabels.Controls.Add(Me.LabelStepError)
        Me.tabLabels.ImageIndex = 4
        Me.tabLabels.Location = New System.Drawing.Point(4, 22)
        Me.tabLabels.Name = "tabLabels"
        Me.tabLabels.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLabels.Size = New System.Drawing.Size(500, 252)
        Me.tabLabels.TabIndex = 3
        Me.tabLabels.UseVisualStyleBackColor = True
        '
        'LabelsFormatValue
        '
        Me.LabelsFormatValue.BackColor = System.Drawing.Color.Transparent
        Me.LabelsFormatValue.CustomMask = ""
        Me.LabelsFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("CustomMask", Me.WizardConfigurationBindingSource, "CustomMask", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LabelsFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("Decimals", Me.WizardConfigurationBindingSource, "Decimals", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LabelsFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("MainFormatValue", Me.WizardConfigurationBindingSource, "MainValueFormat", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LabelsFormatValue.Decimals = ""
        Me.LabelsFormatValue.DefaultShowsDecimals = True
        Me.LabelsFormatValue.Location = New System.Drawing.Point(14, 25)
        Me.LabelsFormatValue.MainFormatValue = Nothing
        Me.LabelsFormatValue.Name = "LabelsFormatValue"
        Me.LabelsFormatValue.RemoveCurrency = False
        Me.LabelsFormatValue.Size = New System.Drawing.Size(188, 52)
        Me.LabelsFormatValue.TabIndex = 1
        '
        'ShowGaugeReferenceBar
        '
        Me.ShowGaugeReferenceBar.AutoSize = True
        Me.ShowGaugeReferenceBar.BackColor = System.Drawing.Color.Transparent
        Me.ShowGaugeReferenceBar.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "ShowGaugeReferenceBar", True))
        Me.ShowGaugeReferenceBar.Location = New System.Drawing.Point(16, 83)
        Me.ShowGaugeReferenceBar.Name = "ShowGaugeReferenceBar"
        Me.ShowGaugeReferenceBar.Size = New System.Drawing.Size(15, 14)
        Me.ShowGaugeReferenceBar.TabIndex = 2
        Me.ShowGaugeReferenceBar.UseVisualStyleBackColor = False
        '
        'ShowMainValue
        '
        Me.ShowMainValue.AutoSize = True
        Me.ShowMainValue.BackColor = System.Drawing.Color.Transparent
        Me.ShowMainValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "ShowMainValue", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ShowMainValue.Location = New System.Drawing.Point(16, 6)
        Me.ShowMainValue.Name = "ShowMainValue"
        Me.ShowMainValue.Size = New System.Drawing.Size(15, 14)
        Me.ShowMainValue.TabIndex = 0
        Me.ShowMainValue.UseVisualStyleBackColor = False
        '
        'EditLabels
        '
        Me.EditLabels.Location = New System.Drawing.Point(76, 149)
        Me.EditLabels.Name = "EditLabels"
        Me.EditLabels.Size = New System.Drawing.Size(121, 23)
        Me.EditLabels.TabIndex = 6
        Me.EditLabels.UseVisualStyleBackColor = True
        '
        'LabelStep
        '
        Me.LabelStep.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.WizardConfigurationBindingSource, "LabelStep", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LabelStep.Location = New System.Drawing.Point(77, 123)
        Me.LabelStep.Name = "LabelStep"
        Me.LabelStep.Size = New System.Drawing.Size(76, 20)
        Me.LabelStep.TabIndex = 5
        Me.LabelStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelStepLabel
        '
        Me.LabelStepLabel.AutoSize = True
        Me.LabelStepLabel.BackColor = System.Drawing.Color.Transparent
        Me.LabelStepLabel.Location = New System.Drawing.Point(13, 126)
        Me.LabelStepLabel.Name = "LabelStepLabel"
        Me.LabelStepLabel.Size = New System.Drawing.Size(0, 13)
        Me.LabelStepLabel.TabIndex = 4
        '
        'ShowLabels
        '
        Me.ShowLabels.AutoSize = True
        Me.ShowLabels.BackColor = System.Drawing.Color.Transparent
        Me.ShowLabels.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "ShowLabels", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ShowLabels.Location = New System.Drawing.Point(16, 106)
        Me.ShowLabels.Name = "ShowLabels"
        Me.ShowLabels.Size = New System.Drawing.Size(15, 14)
        Me.ShowLabels.TabIndex = 3
        Me.ShowLabels.UseVisualStyleBackColor = False
        '
        'LabelStepError
        '
        Me.LabelStepError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStepError.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelStepError.Location = New System.Drawing.Point(13, 175)
        Me.LabelStepError.Name = "LabelStepError"
        Me.LabelStepError.Size = New System.Drawing.Size(189, 27)
        Me.LabelStepError.TabIndex = 7
        Me.LabelStepError.Visible = False
        '
        'tabRanges
        '
        Me.tabRanges.BackColor = System.Drawing.Color.Gainsboro
        Me.tabRanges.Controls.Add(Me.NeedleColor)
        Me.tabRanges.Controls.Add(Me.RangesGrid)
        Me.tabRanges.ImageIndex = 4
        Me.tabRanges.Location = New System.Drawing.Point(4, 22)
        Me.tabRanges.Name = "tabRanges"
        Me.tabRanges.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRanges.Size = New System.Drawing.Size(500, 252)
        Me.tabRanges.TabIndex = 2
        Me.tabRanges.UseVisualStyleBackColor = True
        '
        'NeedleColor
        '
        Me.NeedleColor.AutoSize = True
        Me.NeedleColor.BackColor = System.Drawing.Color.Transparent
        Me.NeedleColor.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "NeedleColorMatchesRangeColor", True))
        Me.NeedleColor.Location = New System.Drawing.Point(6, 181)
        Me.NeedleColor.Name = "NeedleColor"
        Me.NeedleColor.Size = New System.Drawing.Size(15, 14)
        Me.NeedleColor.TabIndex = 1
        Me.NeedleColor.UseVisualStyleBackColor = False
        '
        'RangesGrid
        '
        Me.RangesGrid.AllowUserToResizeRows = False
        Me.RangesGrid.AutoGenerateColumns = False
        Me.RangesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RangesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LowValueDataGridViewTextBoxColumn, Me.HighValueDataGridViewTextBoxColumn, Me.ColorDataGridViewTextBoxColumn, Me.PickColor})
        Me.RangesGrid.DataSource = Me.RangeColorsBindingSource
        Me.RangesGrid.Location = New System.Drawing.Point(3, 5)
        Me.RangesGrid.Name = "RangesGrid"
        Me.RangesGrid.RowHeadersVisible = False
        Me.RangesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.RangesGrid.Size = New System.Drawing.Size(236, 170)
        Me.RangesGrid.TabIndex = 0
        '
        'LowValueDataGridViewTextBoxColumn
        '
        Me.LowValueDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LowValueDataGridViewTextBoxColumn.DataPropertyName = "LowValue"
        Me.LowValueDataGridViewTextBoxColumn.HeaderText = "Low"
        Me.LowValueDataGridViewTextBoxColumn.Name = "LowValueDataGridViewTextBoxColumn"
        Me.LowValueDataGridViewTextBoxColumn.Width = 52
        '
        'HighValueDataGridViewTextBoxColumn
        '
        Me.HighValueDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.HighValueDataGridViewTextBoxColumn.DataPropertyName = "HighValue"
        Me.HighValueDataGridViewTextBoxColumn.HeaderText = "High"
        Me.HighValueDataGridViewTextBoxColumn.Name = "HighValueDataGridViewTextBoxColumn"
        Me.HighValueDataGridViewTextBoxColumn.Width = 54
        '
        'ColorDataGridViewTextBoxColumn
        '
        Me.ColorDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColorDataGridViewTextBoxColumn.DataPropertyName = "Color"
        Me.ColorDataGridViewTextBoxColumn.DataSource = Me.RangeColorComboBindingSource
        Me.ColorDataGridViewTextBoxColumn.DisplayMember = "DisplayName"
        Me.ColorDataGridViewTextBoxColumn.FillWeight = 87.14284!
        Me.ColorDataGridViewTextBoxColumn.HeaderText = "Color"
        Me.ColorDataGridViewTextBoxColumn.Name = "ColorDataGridViewTextBoxColumn"
        Me.ColorDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColorDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColorDataGridViewTextBoxColumn.ValueMember = "Color"
        '
        'RangeColorComboBindingSource
        '
        Me.RangeColorComboBindingSource.DataSource = GetType(ViewPointNetGauge.ColorList)
        '
        'PickColor
        '
        Me.PickColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PickColor.FillWeight = 17.85714!
        Me.PickColor.HeaderText = "..."
        Me.PickColor.Name = "PickColor"
        Me.PickColor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PickColor.Text = "..."
        Me.PickColor.ToolTipText = "Select a color"
        Me.PickColor.Width = 22
        '
        'RangeColorsBindingSource
        '
        Me.RangeColorsBindingSource.DataMember = "RangeColors"
        Me.RangeColorsBindingSource.DataSource = Me.WizardConfigurationBindingSource
        '
        'tabColors
        '
        Me.tabColors.BackColor = System.Drawing.Color.Gainsboro
        Me.tabColors.Controls.Add(Me.CustomColorGroup)
        Me.tabColors.Controls.Add(Me.ColorScheme)
        Me.tabColors.Controls.Add(Me.ColorSchemeLabel)
        Me.tabColors.ImageIndex = 2
        Me.tabColors.Location = New System.Drawing.Point(4, 22)
        Me.tabColors.Name = "tabColors"
        Me.tabColors.Padding = New System.Windows.Forms.Padding(3)
        Me.tabColors.Size = New System.Drawing.Size(500, 252)
        Me.tabColors.TabIndex = 4
        Me.tabColors.UseVisualStyleBackColor = True
        '
        'CustomColorGroup
        '
        Me.CustomColorGroup.BackColor = System.Drawing.Color.Transparent
        Me.CustomColorGroup.Controls.Add(Me.ColorsInsideColorSelection)
        Me.CustomColorGroup.Controls.Add(Me.CustomCapColorLabel)
        Me.CustomColorGroup.Controls.Add(Me.CustomCapColor)
        Me.CustomColorGroup.Controls.Add(Me.CustomIndicatorColorLabel)
        Me.CustomColorGroup.Controls.Add(Me.CustomIndicatorColor)
        Me.CustomColorGroup.Controls.Add(Me.CustomBorderLabel)
        Me.CustomColorGroup.Controls.Add(Me.CustomBorder)
        Me.CustomColorGroup.Location = New System.Drawing.Point(5, 28)
        Me.CustomColorGroup.Name = "CustomColorGroup"
        Me.CustomColorGroup.Size = New System.Drawing.Size(227, 173)
        Me.CustomColorGroup.TabIndex = 2
        Me.CustomColorGroup.TabStop = False
        '
        'ColorsInsideColorSelection
        '
        Me.ColorsInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("ImageFile", Me.WizardConfigurationBindingSource, "CustomInsideFile", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ColorsInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("InsideColor", Me.WizardConfigurationBindingSource, "CustomInsideColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ColorsInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("StretchFile", Me.WizardConfigurationBindingSource, "StretchInsideImage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ColorsInsideColorSelection.ImageFile = ""
        Me.ColorsInsideColorSelection.InsideColor = Nothing
        Me.ColorsInsideColorSelection.Location = New System.Drawing.Point(8, 45)
        Me.ColorsInsideColorSelection.Name = "ColorsInsideColorSelection"
        Me.ColorsInsideColorSelection.Size = New System.Drawing.Size(217, 71)
        Me.ColorsInsideColorSelection.StretchFile = True
        Me.ColorsInsideColorSelection.TabIndex = 2
        '
        'CustomCapColorLabel
        '
        Me.CustomCapColorLabel.AutoSize = True
        Me.CustomCapColorLabel.Location = New System.Drawing.Point(8, 153)
        Me.CustomCapColorLabel.Name = "CustomCapColorLabel"
        Me.CustomCapColorLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomCapColorLabel.TabIndex = 5
        '
        'CustomCapColor
        '
        Me.CustomCapColor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "CustomCapColor", True))
        Me.CustomCapColor.DataSource = Me.CapColorBindingSource
        Me.CustomCapColor.DisplayMember = "DisplayName"
        Me.CustomCapColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CustomCapColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomCapColor.FormattingEnabled = True
        Me.CustomCapColor.Location = New System.Drawing.Point(88, 149)
        Me.CustomCapColor.Name = "CustomCapColor"
        Me.CustomCapColor.Size = New System.Drawing.Size(129, 21)
        Me.CustomCapColor.TabIndex = 6
        '
        'CapColorBindingSource
        '
        Me.CapColorBindingSource.DataSource = GetType(ViewPointNetGauge.ColorListWithDefault)
        '
        'CustomIndicatorColorLabel
        '
        Me.CustomIndicatorColorLabel.AutoSize = True
        Me.CustomIndicatorColorLabel.Location = New System.Drawing.Point(8, 126)
        Me.CustomIndicatorColorLabel.Name = "CustomIndicatorColorLabel"
        Me.CustomIndicatorColorLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomIndicatorColorLabel.TabIndex = 3
        '
        'CustomIndicatorColor
        '
        Me.CustomIndicatorColor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "CustomIndicatorColor", True))
        Me.CustomIndicatorColor.DataSource = Me.IndicatorColorBindingSource
        Me.CustomIndicatorColor.DisplayMember = "DisplayName"
        Me.CustomIndicatorColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CustomIndicatorColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomIndicatorColor.FormattingEnabled = True
        Me.CustomIndicatorColor.Location = New System.Drawing.Point(88, 122)
        Me.CustomIndicatorColor.Name = "CustomIndicatorColor"
        Me.CustomIndicatorColor.Size = New System.Drawing.Size(129, 21)
        Me.CustomIndicatorColor.TabIndex = 4
        '
        'IndicatorColorBindingSource
        '
        Me.IndicatorColorBindingSource.DataSource = GetType(ViewPointNetGauge.ColorListWithDefault)
        '
        'CustomBorderLabel
        '
        Me.CustomBorderLabel.AutoSize = True
        Me.CustomBorderLabel.Location = New System.Drawing.Point(8, 22)
        Me.CustomBorderLabel.Name = "CustomBorderLabel"
        Me.CustomBorderLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomBorderLabel.TabIndex = 0
        '
        'CustomBorder
        '
        Me.CustomBorder.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "CustomBorderColor", True))
        Me.CustomBorder.DataSource = Me.BorderColorBindingSource
        Me.CustomBorder.DisplayMember = "DisplayName"
        Me.CustomBorder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CustomBorder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomBorder.FormattingEnabled = True
        Me.CustomBorder.Location = New System.Drawing.Point(88, 18)
        Me.CustomBorder.Name = "CustomBorder"
        Me.CustomBorder.Size = New System.Drawing.Size(129, 21)
        Me.CustomBorder.TabIndex = 1
        '
        'BorderColorBindingSource
        '
        Me.BorderColorBindingSource.DataSource = GetType(ViewPointNetGauge.ColorListWithDefault)
        '
        'ColorScheme
        '
        Me.ColorScheme.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "ColorScheme", True))
        Me.ColorScheme.DataSource = Me.PalatteTypeListBindingSource
        Me.ColorScheme.DisplayMember = "Name"
        Me.ColorScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColorScheme.FormattingEnabled = True
        Me.ColorScheme.Location = New System.Drawing.Point(93, 6)
        Me.ColorScheme.Name = "ColorScheme"
        Me.ColorScheme.Size = New System.Drawing.Size(129, 21)
        Me.ColorScheme.TabIndex = 1
        '
        'PalatteTypeListBindingSource
        '
        Me.PalatteTypeListBindingSource.DataSource = GetType(ViewPointNetGauge.PalatteTypeList)
        '
        'ColorSchemeLabel
        '
        Me.ColorSchemeLabel.AutoSize = True
        Me.ColorSchemeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ColorSchemeLabel.Location = New System.Drawing.Point(12, 9)
        Me.ColorSchemeLabel.Name = "ColorSchemeLabel"
        Me.ColorSchemeLabel.Size = New System.Drawing.Size(76, 13)
        Me.ColorSchemeLabel.TabIndex = 0
        Me.ColorSchemeLabel.Text = "Color Scheme:"
        '
        'TabAdvanced
        '
        Me.TabAdvanced.BackColor = System.Drawing.Color.Gainsboro
        Me.TabAdvanced.Controls.Add(Me.Label4)
        Me.TabAdvanced.ImageIndex = 1
        Me.TabAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.TabAdvanced.Name = "TabAdvanced"
        Me.TabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAdvanced.Size = New System.Drawing.Size(500, 252)
        Me.TabAdvanced.TabIndex = 5
        Me.TabAdvanced.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 0
        '
        'tabDigital
        '
        Me.tabDigital.BackColor = System.Drawing.Color.Transparent
        Me.tabDigital.Controls.Add(Me.Panel1)
        Me.tabDigital.Controls.Add(Me.DigitalFormatValue)
        Me.tabDigital.Controls.Add(Me.NumberOfSegments)
        Me.tabDigital.Controls.Add(Me.DigitalColorsGroup)
        Me.tabDigital.Controls.Add(Me.DigitalShowBorder)
        Me.tabDigital.Controls.Add(Me.UnlitSegmentTransparencyLabel)
        Me.tabDigital.Controls.Add(Me.NumberOfSegmentsLabel)
        Me.tabDigital.ImageIndex = 0
        Me.tabDigital.Location = New System.Drawing.Point(4, 22)
        Me.tabDigital.Name = "tabDigital"
        Me.tabDigital.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDigital.Size = New System.Drawing.Size(500, 252)
        Me.tabDigital.TabIndex = 6
        Me.tabDigital.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.UnlitSegmentTransparency)
        Me.Panel1.Location = New System.Drawing.Point(13, 154)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(227, 43)
        Me.Panel1.TabIndex = 27
        '
        'UnlitSegmentTransparency
        '
        Me.UnlitSegmentTransparency.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.WizardConfigurationBindingSource, "UnlitTransparency", True))
        Me.UnlitSegmentTransparency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UnlitSegmentTransparency.Location = New System.Drawing.Point(0, 0)
        Me.UnlitSegmentTransparency.Maximum = 100
        Me.UnlitSegmentTransparency.Name = "UnlitSegmentTransparency"
        Me.UnlitSegmentTransparency.Size = New System.Drawing.Size(223, 39)
        Me.UnlitSegmentTransparency.TabIndex = 0
        Me.UnlitSegmentTransparency.TickFrequency = 5
        '
        'DigitalFormatValue
        '
        Me.DigitalFormatValue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DigitalFormatValue.BackColor = System.Drawing.Color.Transparent
        Me.DigitalFormatValue.CustomMask = ""
        Me.DigitalFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("CustomMask", Me.WizardConfigurationBindingSource, "CustomMask", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("Decimals", Me.WizardConfigurationBindingSource, "Decimals", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalFormatValue.DataBindings.Add(New System.Windows.Forms.Binding("MainFormatValue", Me.WizardConfigurationBindingSource, "MainValueFormat", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalFormatValue.Decimals = ""
        Me.DigitalFormatValue.DefaultShowsDecimals = True
        Me.DigitalFormatValue.Location = New System.Drawing.Point(13, 41)
        Me.DigitalFormatValue.MainFormatValue = Nothing
        Me.DigitalFormatValue.Name = "DigitalFormatValue"
        Me.DigitalFormatValue.RemoveCurrency = False
        Me.DigitalFormatValue.Size = New System.Drawing.Size(188, 52)
        Me.DigitalFormatValue.TabIndex = 2
        '
        'NumberOfSegments
        '
        Me.NumberOfSegments.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumberOfSegments.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.WizardConfigurationBindingSource, "NumberOfSegments", True))
        Me.NumberOfSegments.Location = New System.Drawing.Point(155, 19)
        Me.NumberOfSegments.MaxLength = 3
        Me.NumberOfSegments.Name = "NumberOfSegments"
        Me.NumberOfSegments.Size = New System.Drawing.Size(43, 20)
        Me.NumberOfSegments.TabIndex = 1
        Me.NumberOfSegments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DigitalColorsGroup
        '
        Me.DigitalColorsGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DigitalColorsGroup.BackColor = System.Drawing.Color.Transparent
        Me.DigitalColorsGroup.Controls.Add(Me.DigitalInsideColorSelection)
        Me.DigitalColorsGroup.Controls.Add(Me.SegmentColor)
        Me.DigitalColorsGroup.Controls.Add(Me.SegmentsLabel)
        Me.DigitalColorsGroup.Location = New System.Drawing.Point(249, 68)
        Me.DigitalColorsGroup.Name = "DigitalColorsGroup"
        Me.DigitalColorsGroup.Size = New System.Drawing.Size(237, 122)
        Me.DigitalColorsGroup.TabIndex = 5
        Me.DigitalColorsGroup.TabStop = False
        '
        'DigitalInsideColorSelection
        '
        Me.DigitalInsideColorSelection.BackColor = System.Drawing.Color.Transparent
        Me.DigitalInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("ImageFile", Me.WizardConfigurationBindingSource, "CustomInsideFile", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("InsideColor", Me.WizardConfigurationBindingSource, "CustomInsideColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalInsideColorSelection.DataBindings.Add(New System.Windows.Forms.Binding("StretchFile", Me.WizardConfigurationBindingSource, "StretchInsideImage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DigitalInsideColorSelection.ImageFile = ""
        Me.DigitalInsideColorSelection.InsideColor = Nothing
        Me.DigitalInsideColorSelection.Location = New System.Drawing.Point(9, 46)
        Me.DigitalInsideColorSelection.Name = "DigitalInsideColorSelection"
        Me.DigitalInsideColorSelection.Size = New System.Drawing.Size(217, 71)
        Me.DigitalInsideColorSelection.StretchFile = True
        Me.DigitalInsideColorSelection.TabIndex = 2
        '
        'SegmentColor
        '
        Me.SegmentColor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.WizardConfigurationBindingSource, "SegmentColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.SegmentColor.DataSource = Me.SegmentColorBindingSource
        Me.SegmentColor.DisplayMember = "DisplayName"
        Me.SegmentColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SegmentColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SegmentColor.FormattingEnabled = True
        Me.SegmentColor.Location = New System.Drawing.Point(90, 19)
        Me.SegmentColor.Name = "SegmentColor"
        Me.SegmentColor.Size = New System.Drawing.Size(128, 21)
        Me.SegmentColor.TabIndex = 1
        '
        'SegmentColorBindingSource
        '
        Me.SegmentColorBindingSource.DataSource = GetType(ViewPointNetGauge.ColorListWithDefault)
        '
        'SegmentsLabel
        '
        Me.SegmentsLabel.AutoSize = True
        Me.SegmentsLabel.BackColor = System.Drawing.Color.Transparent
        Me.SegmentsLabel.Location = New System.Drawing.Point(7, 22)
        Me.SegmentsLabel.Name = "SegmentsLabel"
        Me.SegmentsLabel.Size = New System.Drawing.Size(0, 13)
        Me.SegmentsLabel.TabIndex = 0
        '
        'DigitalShowBorder
        '
        Me.DigitalShowBorder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DigitalShowBorder.AutoSize = True
        Me.DigitalShowBorder.BackColor = System.Drawing.Color.Transparent
        Me.DigitalShowBorder.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.WizardConfigurationBindingSource, "ShowBorder", True))
        Me.DigitalShowBorder.Location = New System.Drawing.Point(18, 106)
        Me.DigitalShowBorder.Name = "DigitalShowBorder"
        Me.DigitalShowBorder.Size = New System.Drawing.Size(15, 14)
        Me.DigitalShowBorder.TabIndex = 3
        Me.DigitalShowBorder.UseVisualStyleBackColor = False
        '
        'UnlitSegmentTransparencyLabel
        '
        Me.UnlitSegmentTransparencyLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UnlitSegmentTransparencyLabel.AutoSize = True
        Me.UnlitSegmentTransparencyLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnlitSegmentTransparencyLabel.Location = New System.Drawing.Point(10, 138)
        Me.UnlitSegmentTransparencyLabel.Name = "UnlitSegmentTransparencyLabel"
        Me.UnlitSegmentTransparencyLabel.Size = New System.Drawing.Size(161, 13)
        Me.UnlitSegmentTransparencyLabel.TabIndex = 4
        Me.UnlitSegmentTransparencyLabel.Text = "UnlitSegmentTransparencyLabel"
        '
        'NumberOfSegmentsLabel
        '
        Me.NumberOfSegmentsLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumberOfSegmentsLabel.AutoSize = True
        Me.NumberOfSegmentsLabel.BackColor = System.Drawing.Color.Transparent
        Me.NumberOfSegmentsLabel.Location = New System.Drawing.Point(13, 22)
        Me.NumberOfSegmentsLabel.Name = "NumberOfSegmentsLabel"
        Me.NumberOfSegmentsLabel.Size = New System.Drawing.Size(0, 13)
        Me.NumberOfSegmentsLabel.TabIndex = 0
        '
        'tabCustom
        '
        Me.tabCustom.BackColor = System.Drawing.Color.Gainsboro
        Me.tabCustom.Controls.Add(Me.CustomImageGrid)
        Me.tabCustom.ImageIndex = 3
        Me.tabCustom.Location = New System.Drawing.Point(4, 22)
        Me.tabCustom.Name = "tabCustom"
        Me.tabCustom.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCustom.Size = New System.Drawing.Size(500, 252)
        Me.tabCustom.TabIndex = 7
        Me.tabCustom.UseVisualStyleBackColor = True
        '
        'CustomImageGrid
        '
        Me.CustomImageGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomImageGrid.AutoGenerateColumns = False
        Me.CustomImageGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomImageGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LowValueDataGridViewTextBoxColumn1, Me.HighValueDataGridViewTextBoxColumn1, Me.Image, Me.ImageBitmap, Me.CustomImageBrowse})
        Me.CustomImageGrid.DataSource = Me.CustomImagesDoubleBindingSource
        Me.CustomImageGrid.Location = New System.Drawing.Point(6, 6)
        Me.CustomImageGrid.Name = "CustomImageGrid"
        Me.CustomImageGrid.RowHeadersVisible = False
        Me.CustomImageGrid.Size = New System.Drawing.Size(488, 193)
        Me.CustomImageGrid.TabIndex = 0
        '
        'LowValueDataGridViewTextBoxColumn1
        '
        Me.LowValueDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LowValueDataGridViewTextBoxColumn1.DataPropertyName = "LowValue"
        Me.LowValueDataGridViewTextBoxColumn1.HeaderText = "Low"
        Me.LowValueDataGridViewTextBoxColumn1.Name = "LowValueDataGridViewTextBoxColumn1"
        Me.LowValueDataGridViewTextBoxColumn1.Width = 52
        '
        'HighValueDataGridViewTextBoxColumn1
        '
        Me.HighValueDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.HighValueDataGridViewTextBoxColumn1.DataPropertyName = "HighValue"
        Me.HighValueDataGridViewTextBoxColumn1.HeaderText = "High"
        Me.HighValueDataGridViewTextBoxColumn1.Name = "HighValueDataGridViewTextBoxColumn1"
        Me.HighValueDataGridViewTextBoxColumn1.Width = 54
        '
        'Image
        '
        Me.Image.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Image.DataPropertyName = "Image"
        Me.Image.DataSource = Me.CustomImageListBindingSource
        Me.Image.DisplayMember = "ImageName"
        Me.Image.HeaderText = "Image"
        Me.Image.Name = "Image"
        Me.Image.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Image.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Image.ValueMember = "GridItem"
        '
        'CustomImageListBindingSource
        '
        Me.CustomImageListBindingSource.DataSource = GetType(ViewPointNetGauge.CustomImageList)
        '
        'ImageBitmap
        '
        Me.ImageBitmap.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ImageBitmap.DataPropertyName = "Bitmap"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = Nothing
        Me.ImageBitmap.DefaultCellStyle = DataGridViewCellStyle1
        Me.ImageBitmap.HeaderText = "Picture"
        Me.ImageBitmap.Image = My.Resources.Resources.blank
        Me.ImageBitmap.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.ImageBitmap.Name = "ImageBitmap"
        Me.ImageBitmap.ReadOnly = True
        Me.ImageBitmap.Width = 46
        '
        'CustomImageBrowse
        '
        Me.CustomImageBrowse.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CustomImageBrowse.HeaderText = "..."
        Me.CustomImageBrowse.Name = "CustomImageBrowse"
        Me.CustomImageBrowse.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomImageBrowse.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CustomImageBrowse.Text = "..."
        Me.CustomImageBrowse.ToolTipText = "Browse for an image"
        Me.CustomImageBrowse.Width = 22
        '
        'CustomImagesDoubleBindingSource
        '
        Me.CustomImagesDoubleBindingSource.AllowNew = True
        Me.CustomImagesDoubleBindingSource.DataMember = "CustomImagesDouble"
        Me.CustomImagesDoubleBindingSource.DataSource = Me.WizardConfigurationBindingSource
        '
        'DigitalGauge
        '
        Me.DigitalGauge.Appearance.Color = System.Drawing.Color.Green
        Me.DigitalGauge.Appearance.Size = 0.9!
        Me.DigitalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DigitalGauge.Location = New System.Drawing.Point(0, 0)
        Me.DigitalGauge.Name = "DigitalGauge"
        Me.DigitalGauge.Size = New System.Drawing.Size(38, 27)
        Me.DigitalGauge.TabIndex = 26
        Me.DigitalGauge.TabStop = False
        Me.DigitalGauge.ToolTipEnabled = False
        Me.DigitalGauge.Value = "ABC123"
        Me.DigitalGauge.ValuePadding = 5
        '
        'tabImages
        '
        Me.tabImages.ImageStream = CType(resources.GetObject("tabImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tabImages.TransparentColor = System.Drawing.Color.Transparent
        Me.tabImages.Images.SetKeyName(0, "gauge.ico")
        Me.tabImages.Images.SetKeyName(1, "File.ico")
        Me.tabImages.Images.SetKeyName(2, "sets.ICO")
        Me.tabImages.Images.SetKeyName(3, "green_semaphore.gif")
        Me.tabImages.Images.SetKeyName(4, "textdoc.ico")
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
        Me.RadialGauge.Size = New System.Drawing.Size(38, 27)
        Me.RadialGauge.TabIndex = 22
        Me.RadialGauge.TabStop = False
        Me.RadialGauge.ToolTipEnabled = False
        Me.RadialGauge.Visible = False
        '
        'VerticalGauge
        '
        Me.VerticalGauge.BackColor = System.Drawing.Color.Transparent
        Me.VerticalGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VerticalGauge.Location = New System.Drawing.Point(0, 0)
        Me.VerticalGauge.Name = "VerticalGauge"
        LinearScale2.AutoScaleInterval = Nothing
        LinearScale2.Bar.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale2.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(243, Byte), Integer))
        LinearScale2.Indicators.AddRange(New ChartFX.WinForms.Gauge.Indicator() {Filler2})
        LinearScale2.MaxAlwaysDisplayed = True
        LinearScale2.MinAlwaysDisplayed = True
        Me.VerticalGauge.Scales.AddRange(New ChartFX.WinForms.Gauge.LinearScale() {LinearScale2})
        Me.VerticalGauge.Size = New System.Drawing.Size(38, 27)
        Me.VerticalGauge.TabIndex = 23
        Me.VerticalGauge.TabStop = False
        Me.VerticalGauge.ToolTipEnabled = False
        Me.VerticalGauge.Visible = False
        '
        'ShowHelp
        '
        Me.ShowHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShowHelp.Location = New System.Drawing.Point(175, 331)
        Me.ShowHelp.Name = "ShowHelp"
        Me.ShowHelp.Size = New System.Drawing.Size(75, 23)
        Me.ShowHelp.TabIndex = 31
        Me.ShowHelp.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Cancel.FlatAppearance.BorderColor = System.Drawing.Color.Wheat
        Me.Cancel.Location = New System.Drawing.Point(2, 331)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 24)
        Me.Cancel.TabIndex = 29
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'PreviousButton
        '
        Me.PreviousButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviousButton.Location = New System.Drawing.Point(256, 331)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Size = New System.Drawing.Size(75, 23)
        Me.PreviousButton.TabIndex = 28
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NextButton.Location = New System.Drawing.Point(337, 331)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(75, 23)
        Me.NextButton.TabIndex = 27
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'FinishButton
        '
        Me.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FinishButton.Enabled = False
        Me.FinishButton.Location = New System.Drawing.Point(418, 331)
        Me.FinishButton.Name = "FinishButton"
        Me.FinishButton.Size = New System.Drawing.Size(75, 23)
        Me.FinishButton.TabIndex = 26
        Me.FinishButton.UseVisualStyleBackColor = True
        '
        'MainValueSampleLabel
        '
        Me.MainValueSampleLabel.AutoSize = True
        Me.MainValueSampleLabel.BackColor = System.Drawing.Color.Transparent
        Me.MainValueSampleLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainValueSampleLabel.DataBindings.Add(New System.Windows.Forms.Binding("RelativePosition", Me.WizardConfigurationBindingSource, "ShowMainValuePosition", True))
        Me.MainValueSampleLabel.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Me.WizardConfigurationBindingSource, "ShowMainValueColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.MainValueSampleLabel.IsMoveable = True
        Me.MainValueSampleLabel.Location = New System.Drawing.Point(130, 305)
        Me.MainValueSampleLabel.Name = "MainValueSampleLabel"
        Me.MainValueSampleLabel.RelativePosition = CType(resources.GetObject("MainValueSampleLabel.RelativePosition"), System.Drawing.PointF)
        Me.MainValueSampleLabel.Size = New System.Drawing.Size(0, 13)
        Me.MainValueSampleLabel.TabIndex = 32
        Me.MainValueSampleLabel.Visible = False
        '
        'SampleBorder
        '
        Me.SampleBorder.Controls.Add(Me.RadialGauge)
        Me.SampleBorder.Controls.Add(Me.HorizontalGauge)
        Me.SampleBorder.Controls.Add(Me.VerticalGauge)
        Me.SampleBorder.Controls.Add(Me.DigitalGauge)
        Me.SampleBorder.Location = New System.Drawing.Point(106, 281)
        Me.SampleBorder.Name = "SampleBorder"
        Me.SampleBorder.Size = New System.Drawing.Size(38, 27)
        Me.SampleBorder.TabIndex = 33
        Me.SampleBorder.Visible = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'WizardView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(498, 366)
        Me.Controls.Add(Me.SampleBorder)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.MainValueSampleLabel)
        Me.Controls.Add(Me.ShowHelp)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.PreviousButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.FinishButton)
        Me.DoubleBuffered = True
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "47")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(350, 400)
        Me.Name = "WizardView"
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Banner.ResumeLayout(False)
        CType(Me.WizardPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab.ResumeLayout(False)
        Me.tabType.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabValues.ResumeLayout(False)
        Me.tabValues.PerformLayout()
        CType(Me.MaxValueInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinValueInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainValueInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardConfigurationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxValueTypeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinValueTypeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainValueTypeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorizontalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFormat.ResumeLayout(False)
        Me.TabFormat.PerformLayout()
        CType(Me.BackgroundColorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLabels.ResumeLayout(False)
        Me.tabLabels.PerformLayout()
        Me.tabRanges.ResumeLayout(False)
        Me.tabRanges.PerformLayout()
        CType(Me.RangesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RangeColorComboBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RangeColorsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColors.ResumeLayout(False)
        Me.tabColors.PerformLayout()
        Me.CustomColorGroup.ResumeLayout(False)
        Me.CustomColorGroup.PerformLayout()
        CType(Me.CapColorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IndicatorColorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BorderColorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PalatteTypeListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAdvanced.ResumeLayout(False)
        Me.TabAdvanced.PerformLayout()
        Me.tabDigital.ResumeLayout(False)
        Me.tabDigital.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UnlitSegmentTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DigitalColorsGroup.ResumeLayout(False)
        Me.DigitalColorsGroup.PerformLayout()
        CType(Me.SegmentColorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustom.ResumeLayout(False)
        CType(Me.CustomImageGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomImageListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomImagesDoubleBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadialGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VerticalGauge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SampleBorder.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
