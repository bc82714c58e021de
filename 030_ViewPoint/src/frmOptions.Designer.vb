Partial Class frmOptions
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents cmdFavorites As System.Windows.Forms.Button
	Public WithEvents _optQualification_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optQualification_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents _chkJoinOpt_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkJoinOpt_0 As System.Windows.Forms.CheckBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _optQualifier_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optQualifier_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optQualifier_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _chkFieldProp_11 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_10 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_9 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_6 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_7 As System.Windows.Forms.CheckBox
    Public WithEvents _chkFieldProp_8 As System.Windows.Forms.CheckBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents chkPhysicalOnly As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _optSort_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_2 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _chkShow_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkShow_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkShow_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkShow_2 As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdLayout As System.Windows.Forms.Button
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
#End Region 
End Class
