''' <summary>
''' Wait form with no behaviour of its own; its Load handler is empty.
''' </summary>
Public Class frmWait
    Private Sub frmWait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
