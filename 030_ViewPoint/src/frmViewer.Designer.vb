Partial Class frmViewer
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents lblGrpCol As System.Windows.Forms.Label
    Public WithEvents lblGrpCalc As System.Windows.Forms.Label
#End Region
End Class
