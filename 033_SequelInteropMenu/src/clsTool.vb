Option Explicit

''' <summary>
''' One menu item or toolbar button of a band, with the shortcut parseShortcutKeys read off it:
''' ShortcutKeyAscii is the key's character code (F1 to F12 give 17 to 28), ShortcutKeyControl
''' whether Ctrl belongs to it.
''' </summary>
Public Class clsTool
    Inherits System.MarshalByRefObject

    Public ToolStripItem As System.Windows.Forms.ToolStripItem
    Public ShortcutKeyAscii As Integer
    Public ShortcutKeyControl As Boolean

    ''' <summary>
    ''' The item's designer name, which is also the tool's key in its band.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return ToolStripItem.Name
        End Get
    End Property
End Class
