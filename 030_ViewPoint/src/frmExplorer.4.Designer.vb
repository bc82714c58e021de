Partial Class frmExplorer
    Inherits System.Windows.Forms.Form

End Class
