''' <summary>
''' Asks where a client report edited in the report designer is saved: over the report it was
''' opened from, as a new report on the host, or in the repository. ParentHandle is the designer
''' window the dialog belongs to.
''' </summary>
Public Class dlgSaveCrystalReport
    Inherits System.Windows.Forms.Form

    Public WithEvents radSave As New RadioButton
    Public WithEvents radSaveAs As New RadioButton
    Public WithEvents radSaveRepo As New RadioButton
    Private WithEvents cmdOK As New Button
    Private WithEvents cmdCancel As New Button

    Public ParentHandle As Integer

    Public Sub New()
        Text = "Save Client Report"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 150)
        radSave.Text = "&Save the report"
        radSave.SetBounds(15, 12, 270, 22)
        radSaveAs.Text = "Save the report &as a new report"
        radSaveAs.SetBounds(15, 38, 270, 22)
        radSaveRepo.Text = "Save the report in the &repository"
        radSaveRepo.SetBounds(15, 64, 270, 22)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.SetBounds(125, 110, 75, 25)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(210, 110, 75, 25)
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New Control() {radSave, radSaveAs, radSaveRepo, cmdOK, cmdCancel})
    End Sub

End Class
