Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>
''' Helpers for UserControls that a COM host embeds as ActiveX controls (033's menus, 001's gauge):
''' colors cross as OLE_COLOR integers, and the leave and validation steps a WinForms container
''' would run are run by the control's own validation handler.
''' </summary>
Public NotInheritable Class ActiveXControlHelpers

    ' The validation handler wired up for each control, found again by HandleFocus.
    Private Shared ReadOnly validationHandlers As New ConditionalWeakTable(Of Control, EventHandler)

    Private Sub New()
    End Sub

    Public Shared Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    Public Shared Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Hooks the handler to the LostFocus of the child and of all its children, so focus leaving
    ''' the control through any of them reaches it. The handler's owner (the control it belongs to)
    ''' keeps it for HandleFocus.
    ''' </summary>
    Public Shared Sub WireUpHandlers(ByVal child As Control, ByVal handler As EventHandler)
        AddHandler child.LostFocus, handler
        For Each grandChild As Control In child.Controls
            WireUpHandlers(grandChild, handler)
        Next
        Dim owner As Control = TryCast(handler.Target, Control)
        If owner IsNot Nothing Then
            validationHandlers.Remove(owner)
            validationHandlers.Add(owner, handler)
        End If
    End Sub

    ''' <summary>
    ''' A hosted UserControl gets LostFocus also when the focus only moves to one of its children.
    ''' Its validation handler tells the two apart (it does nothing while a child holds the focus)
    ''' and runs Leave and Validating/Validated when the control has really lost the focus.
    ''' </summary>
    Public Shared Sub HandleFocus(ByVal control As Control)
        Dim handler As EventHandler = Nothing
        If validationHandlers.TryGetValue(control, handler) Then
            handler(control, EventArgs.Empty)
        End If
    End Sub
End Class
