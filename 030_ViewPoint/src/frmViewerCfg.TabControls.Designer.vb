Partial Class frmViewerCfg
    Inherits System.Windows.Forms.Form

    Public WithEvents _tabOptions_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents tabOptions As System.Windows.Forms.TabControl
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
End Class
