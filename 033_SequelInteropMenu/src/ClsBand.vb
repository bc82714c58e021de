Option Explicit

''' <summary>
''' A menu, split button or toolbar and the tools on it. A toolbar band has no ToolStripItem.
''' </summary>
Public Class ClsBand
    Inherits System.MarshalByRefObject

    Public Name As String
    Public ToolStripItem As System.Windows.Forms.ToolStripItem
    Public ReadOnly Tools As New ClsTools
End Class
