Partial Class frmViewer
    Inherits System.Windows.Forms.Form

End Class
