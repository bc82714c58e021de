Imports System.Globalization

''' <summary>
''' Shows a message box that reads right to left when its owner or the UI culture does
''' </summary>
Friend NotInheritable Class RtlAwareMessageBox

    ''' <summary>
    ''' The private constructor leaves only the shared Show methods for use.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String) As DialogResult
        ' The short form shows an OK box with an empty caption, no icon and the first button as
        ' default.
        Return Show(owner, text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
        ' Zero means no options, so a left-to-right box passes none.
        Dim options As MessageBoxOptions = CType(0, MessageBoxOptions)

        If IsRightToLeft(owner) Then
            options = options Or MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign
        End If

        Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton, options)
    End Function

    ''' <summary>
    ''' An owner that is a Control decides by its own RightToLeft, and Inherit or No counts as left
    ''' to right even under a right-to-left culture. Any other owner, including Nothing, falls back
    ''' to the current UI culture.
    ''' </summary>
    Private Shared Function IsRightToLeft(ByVal owner As IWin32Window) As Boolean
        Dim ownerControl As Control = TryCast(owner, Control)

        If ownerControl IsNot Nothing Then
            Return ownerControl.RightToLeft = RightToLeft.Yes
        End If

        Return CultureInfo.CurrentUICulture.TextInfo.IsRightToLeft
    End Function

End Class
