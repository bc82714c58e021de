Option Strict Off
Option Explicit On
Namespace vbAccelerator.Components.Controls

''' <summary>
''' Shows a form as a drop-down popup of its owner: a mouse press outside the popup asks
''' PopupCancel and, unless a handler sets Cancel, closes the popup; closing raises PopupClosed.
''' </summary>
Public Class PopupWindowHelper
    Inherits Windows.Forms.NativeWindow
    Implements Windows.Forms.IMessageFilter

    Public Event PopupClosed(ByVal sender As Object, ByVal e As PopupClosedEventArgs)
    Public Event PopupCancel(ByVal sender As Object, ByVal e As PopupCancelEventArgs)

    Private m_popup As Windows.Forms.Form = Nothing

    Public Sub ShowPopup(ByVal owner As Windows.Forms.Form, ByVal popup As Windows.Forms.Form, ByVal location As Drawing.Point)
        m_popup = popup
        popup.StartPosition = Windows.Forms.FormStartPosition.Manual
        popup.Location = location
        popup.Show(owner)
        Windows.Forms.Application.AddMessageFilter(Me)
    End Sub

    Public Sub ClosePopup()
        If m_popup Is Nothing Then Exit Sub
        Windows.Forms.Application.RemoveMessageFilter(Me)
        Dim popup As Windows.Forms.Form = m_popup
        m_popup = Nothing
        popup.Close()
        RaiseEvent PopupClosed(Me, New PopupClosedEventArgs(popup))
    End Sub

    Private Function PreFilterMessage(ByRef m As Windows.Forms.Message) As Boolean Implements Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            ' WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN and their non-client forms
            Case &H201, &H204, &H207, &HA1, &HA4, &HA7
                If m_popup IsNot Nothing AndAlso Not m_popup.Bounds.Contains(Windows.Forms.Cursor.Position) Then
                    Dim e As New PopupCancelEventArgs(m_popup, Windows.Forms.Cursor.Position)
                    RaiseEvent PopupCancel(Me, e)
                    If Not e.Cancel Then ClosePopup()
                End If
        End Select
        Return False
    End Function

End Class
End Namespace
