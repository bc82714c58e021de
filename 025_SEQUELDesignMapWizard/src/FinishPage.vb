Public Class FinishPage

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Resource text replaces "Finished!", and AutoSize lets the label fit it.
        FinishLabel.Text = My.Resources.LabelFinish
    End Sub

End Class
