''' <summary>
''' Splash form, closed by Main or DisplaySEQUELobject once another form is shown.
''' </summary>
Public Class frmSplash

    ''' <summary>
    ''' Lowers the opacity in ten steps and hides the splash; the explorer's splash timer calls it.
    ''' </summary>
    Public Sub FadeAway()
        For i As Integer = 9 To 0 Step -1
            Me.Opacity = i / 10
            Me.Refresh()
            System.Threading.Thread.Sleep(30)
        Next
        Me.Hide()
    End Sub

End Class
