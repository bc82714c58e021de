Partial Class frmExplorer
    Inherits System.Windows.Forms.Form

    Public WithEvents lvwNew As System.Windows.Forms.ListView
    Friend WithEvents splitRepo As System.Windows.Forms.SplitContainer
    Friend WithEvents tvwRepo As System.Windows.Forms.TreeView
    Friend WithEvents lvwObjectsRepo As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlRepo As System.Windows.Forms.Panel
    Friend WithEvents splitExplorer As System.Windows.Forms.SplitContainer
    Friend WithEvents txtExplorerMessage As System.Windows.Forms.TextBox

End Class
