''' <summary>
''' Dialog where the user ticks views to refresh; it reports OK only when at least one view is
''' checked, and turns F1 into context help.
''' </summary>
Public Class frmViewSelRefresh

    Private Sub buttonRefreshView_Click(sender As System.Object, e As System.EventArgs) Handles buttonRefreshView.Click
        ' With nothing checked, DialogResult is not set to OK, so the caller does not treat the
        ' dialog as confirmed.
        If Me.chkboxSelectViews.CheckedItems.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(sender As System.Object, e As System.EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim helpTarget As String = ""
        Dim processKey As Boolean

        If keyData = Keys.F1 Then
            helpTarget = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            ' Falls back to the form's own help keyword when the focused control has none.
            If helpTarget Is Nothing OrElse helpTarget.Trim.Length = 0 Then
                helpTarget = HelpProvider1.GetHelpKeyword(Me)
            End If
            ' The keyword must be a numeric topic ID, because CInt converts it here.
            RibbonClass.ShowHelp(CInt(helpTarget))
            processKey = True
        Else
            processKey = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return processKey

    End Function
End Class
