' A hidden startup form that sets the shared startupFormLoaded flag, runs Main when it loads, and
' clears the flag once it has closed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmStart
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Visible = False
        ' Set before Main runs, so the flag is already true while Main executes.
        startupFormLoaded = True
        Main()
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        startupFormLoaded = False
        MyBase.OnClosed(e)
    End Sub

End Class
