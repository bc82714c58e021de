''' <summary>
''' Splash form, closed by Main or DisplaySEQUELobject once another form is shown.
''' </summary>
Public Class frmStart

End Class
