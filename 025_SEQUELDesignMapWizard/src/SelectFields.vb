Public Class SelectFields
#Region "Construction"
    ''' <summary>
    ''' Resource texts replace the designer placeholders, so they must follow InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AddressLabel.Text = My.Resources.LabelAddress
        Me.FieldsLabel.Text = My.Resources.LabelFields
        Me.BalloonTextLabel.Text = My.Resources.LabelBalloonText
        Me.ShowHtmlCheckBox.Text = My.Resources.LabelShowHTML
    End Sub
#End Region
End Class
