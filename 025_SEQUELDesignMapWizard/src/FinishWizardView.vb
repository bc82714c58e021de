' Shows the end stage of the wizard, logging progress messages in coloured text and letting a
' FinishWizardController switch its buttons on and off. Every button click and the form's closing
' are passed on to that controller, which holds the logic. The controller is required at
' construction because every handler calls it.
Imports System.Drawing

Partial Friend Class FinishWizardView

    Private _controller As FinishWizardController

    Sub New(ByVal setController As FinishWizardController)
        MyBase.New()
        _controller = setController
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.Icon = My.Resources.WizardFormIcon
        OKButton.Text = My.Resources.ButtonOK
    End Sub


    Public Sub ShowProgressMessage(ByVal message As String, ByVal color As Color)
        With RichTextBox1
            ' Moving the caret to the end before setting the colour makes the appended text take
            ' that colour.
            .SelectionStart = .Text.Length
            .SelectionColor = color
            ' The first message is set directly; later ones get a leading newline so each message
            ' sits on its own line.
            If Not String.IsNullOrEmpty(.Text) Then
                .AppendText(String.Format(My.Application.Culture, "{0}{1}", vbNewLine, message))
            Else
                .Text = message
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enables or disables OK rather than hiding it, as the cancel setter does; only Back is really
    ''' hidden.
    ''' </summary>
    Public Sub SetOkVisibility(ByVal visibility As Boolean)
        OKButton.Enabled = visibility
    End Sub

    Public Sub SetCancelVisibility(ByVal visibility As Boolean)
        CancelCommand.Enabled = visibility
    End Sub
    Public Sub SetBackVisibility(ByVal visibility As Boolean)
        BackButton.Visible = visibility
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        _controller.OnOKClicked()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCommand.Click
        _controller.OnCancelClicked()
    End Sub

    Private Sub FinishWizardView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _controller.OnClosing()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        _controller.OnBackClicked()
    End Sub
End Class
