Partial Class WizardView
    Inherits Form

    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents BannerTextMajor As System.Windows.Forms.Label
    Friend WithEvents BannerTextMinor As System.Windows.Forms.Label
    Friend WithEvents tabType As System.Windows.Forms.TabPage
    Friend WithEvents tabValues As System.Windows.Forms.TabPage
    Friend WithEvents tabRanges As System.Windows.Forms.TabPage
    Friend WithEvents tabLabels As System.Windows.Forms.TabPage
    Friend WithEvents tabColors As System.Windows.Forms.TabPage
    Friend WithEvents imgHorizontal As System.Windows.Forms.ImageList
    Friend WithEvents imgCustom As System.Windows.Forms.ImageList
    Friend WithEvents imgDigital As System.Windows.Forms.ImageList
    Friend WithEvents imgVertical As System.Windows.Forms.ImageList
    Friend WithEvents imgRadial As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lvwHorizontal As System.Windows.Forms.ListView
    Friend WithEvents lvwCustom As System.Windows.Forms.ListView
    Friend WithEvents lvwDigital As System.Windows.Forms.ListView
    Friend WithEvents lvwVertical As System.Windows.Forms.ListView
    Friend WithEvents lvwRadial As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optCustom As System.Windows.Forms.RadioButton
    Friend WithEvents optDigital As System.Windows.Forms.RadioButton
    Friend WithEvents optVertical As System.Windows.Forms.RadioButton
    Friend WithEvents optHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents optRadial As System.Windows.Forms.RadioButton
    Friend WithEvents MaxValueType As System.Windows.Forms.ComboBox
    Friend WithEvents MinValueType As System.Windows.Forms.ComboBox
    Friend WithEvents MainValueType As System.Windows.Forms.ComboBox
    Friend WithEvents MaxValueLabel As System.Windows.Forms.Label
    Friend WithEvents MaxValueText As System.Windows.Forms.TextBox
    Friend WithEvents MinValueLabel As System.Windows.Forms.Label
    Friend WithEvents MinValueText As System.Windows.Forms.TextBox
    Friend WithEvents MainValueLabel As System.Windows.Forms.Label
    Friend WithEvents MainValueText As System.Windows.Forms.TextBox
    Friend WithEvents TabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColorSchemeLabel As System.Windows.Forms.Label
    Friend WithEvents LabelStep As System.Windows.Forms.TextBox
    Friend WithEvents LabelStepLabel As System.Windows.Forms.Label
    Friend WithEvents ShowLabels As System.Windows.Forms.CheckBox
    Friend WithEvents ShowMainValue As System.Windows.Forms.CheckBox
    Friend WithEvents EditLabels As System.Windows.Forms.Button
    Friend WithEvents RangesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents NeedleColor As System.Windows.Forms.CheckBox
    Friend WithEvents CustomColorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CustomCapColorLabel As System.Windows.Forms.Label
    Friend WithEvents CustomCapColor As SEQUEL.Common.Controls.ComboBoxColor
    Friend WithEvents CustomIndicatorColorLabel As System.Windows.Forms.Label
    Friend WithEvents CustomIndicatorColor As SEQUEL.Common.Controls.ComboBoxColor
    Friend WithEvents CustomBorderLabel As System.Windows.Forms.Label
    Friend WithEvents CustomBorder As SEQUEL.Common.Controls.ComboBoxColor

End Class
