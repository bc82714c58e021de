Partial Friend Class frmDialog
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents optOption As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
#End Region 
End Class
