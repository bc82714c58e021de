Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlExplorer As System.Windows.Forms.Panel
    Friend WithEvents lblLib As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents cboLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmdSwsLogin As System.Windows.Forms.Button
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateCrt As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLastMod As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboRepoType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurRepoSelLabel As System.Windows.Forms.Label
    Friend WithEvents lblRepoType As System.Windows.Forms.Label
    Friend WithEvents pnlRecentRepo As System.Windows.Forms.Panel
    Public WithEvents lvwRecentRepo As System.Windows.Forms.ListView
    Public WithEvents lvwRecentRepo_a As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecentRepo_b As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecentRepo_c As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecentRepo_d As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecentRepo_f As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlRecent As System.Windows.Forms.Panel
    Public WithEvents cboRecentHost As System.Windows.Forms.ComboBox
    Public WithEvents lvwRecent As System.Windows.Forms.ListView
    Public WithEvents lvwRecent_a As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecent_b As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecent_c As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecent_d As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecent_e As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwRecent_f As System.Windows.Forms.ColumnHeader
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Friend WithEvents lblRepoSelection As System.Windows.Forms.TextBox
    Friend WithEvents lvwRecentRepo_e As System.Windows.Forms.ColumnHeader
    Public WithEvents cboRecentRepository As System.Windows.Forms.ComboBox
    Public WithEvents lblRepositoryRepo As System.Windows.Forms.Label
End Class
