''' <summary>
''' What VSTO generates for an add-in: the running add-in and the factory its ribbon is built with.
''' </summary>
Friend NotInheritable Class Globals
    Private Sub New()
    End Sub

    Friend Shared ThisAddIn As ThisAddIn
    Friend Shared ReadOnly Factory As New Microsoft.Office.Tools.Excel.ApplicationFactory
End Class
