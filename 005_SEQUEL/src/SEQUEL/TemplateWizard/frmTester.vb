Namespace SEQUEL.TemplateWizard
''' <summary>
''' Shows the SQL statement the wizard built (Show SQL on the Finish page) in TextBox1.
''' </summary>
Public Class frmTester
    Inherits Form

    Friend WithEvents TextBox1 As TextBox

    Public Sub New()
        TextBox1 = New TextBox
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.WordWrap = False
        TextBox1.Dock = DockStyle.Fill
        Controls.Add(TextBox1)
        Text = "SQL Statement"
        ClientSize = New Size(600, 300)
        StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
End Namespace
