Friend Class EditLabelsView
    ' Visual basic Form control that 
    ' displays the contents of a DataGridView control for CustomLabels.
    Private _controller As EditLabelsViewController
    ''' <summary>
    ''' Set before any controller call, so FormClosing reports Cancel only when the window is closed
    ''' another way, and never again after OK or Cancel.
    ''' </summary>
    Private _isClosing As Boolean

    ' Public settings for access to the CustomLabels.

    Public Property CustomLabels() As CustomLabelCollection
        Get
            ' Returns Nothing until a CustomLabelCollection is assigned, because the designer sets
            ' DataSource to the CustomLabel type.
            Return TryCast(CustomLabelsBindingSource.DataSource, _
                       CustomLabelCollection)
        End Get
        Set(ByVal value As CustomLabelCollection)
            CustomLabelsBindingSource.DataSource = value
        End Set
    End Property

    Public Sub SetCustomLabels(ByRef showCustomLabels As CustomLabelCollection)
        CustomLabels = showCustomLabels
    End Sub

    Public Sub New(ByRef myController As EditLabelsViewController)
        ' Allow for Initialize Component after this Call.
        _controller = myController
        InitializeComponent()

        Me.Text = My.Resources.TitleGaugeLabels
        Ok.Text = My.Resources.LabelOkay
        Cancel.Text = My.Resources.LabelCancel
        WarningLabel.Text = My.Resources.LabelCustomLabelWarning
    End Sub

    Private Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Ok.Click
        ' Set the Controler OK with changes.
        _isClosing = True
        _controller.OkButtonClicked()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Cancel.Click
        ' Set the Controller to Cancel.
        _isClosing = True
        _controller.CancelButtonClicked()
    End Sub

    Private Sub EditLabelsView_FormClosing(ByVal sender As Object, _
    ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Handles User Clicking on the X to close the window
        ' where _isClosing is the distinction between
        ' ok/cancel button and form +x close.
        If Not _isClosing Then
            ' Set before notifying the controller, so a close raised again during that call does
            ' not report Cancel twice.
            _isClosing = True

            _controller.CancelButtonClicked()
        End If
    End Sub
End Class
