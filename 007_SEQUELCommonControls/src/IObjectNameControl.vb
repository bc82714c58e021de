''' <summary>
''' Exposes text, selection position and length, and design-mode status for implementing controls.
''' </summary>
Public Interface IObjectNameControl
    Property Text() As String
    Property SelectionStart() As Integer
    Property SelectionLength() As Integer
    ReadOnly Property DesignMode() As Boolean
End Interface
