Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The add-in the host (Excel) creates and starts: it keeps the host's Application, hands the host its ribbon, keeps
''' one XmlDataManager per workbook (the active workbook's is Common.XmlDataManager) and cleans up the connections
''' when the host shuts it down.
''' </summary>
Public Class ThisAddIn
    Friend WithEvents Application As Excel.Application
    Private ReadOnly _xmlDataManagers As New Dictionary(Of Excel.Workbook, XmlDataManagerClass)

    Public Sub New(ByVal application As Excel.Application)
        Me.Application = application
        Globals.ThisAddIn = Me
    End Sub

    ''' <summary>The ribbons the host shows for the add-in.</summary>
    Public Function CreateRibbonObjects() As IRibbonExtension()
        Return New IRibbonExtension() {New RibbonViewPoint()}
    End Function

    Public Sub Startup()
        If Application.ActiveWorkbook IsNot Nothing Then SetActiveXmlDataManagerInstance(Application.ActiveWorkbook)
    End Sub

    Public Sub Shutdown()
        If CleanUpNeeded Then CleanUpOnShutdown()
    End Sub

    ''' <summary>Makes the workbook's view definitions the current ones, reading them the first time.</summary>
    Friend Sub SetActiveXmlDataManagerInstance(ByVal workbook As Excel.Workbook)
        If Not _xmlDataManagers.TryGetValue(workbook, XmlDataManager) Then
            XmlDataManager = New XmlDataManagerClass
            _xmlDataManagers.Add(workbook, XmlDataManager)
        End If
    End Sub

    Private Sub Application_WorkbookActivate(ByVal Wb As Excel.Workbook) Handles Application.WorkbookActivate
        SetActiveXmlDataManagerInstance(Wb)
    End Sub

    Private Sub Application_WorkbookNewSheet(ByVal Wb As Excel.Workbook, ByVal Sh As Object) Handles Application.WorkbookNewSheet
        Dim manager As XmlDataManagerClass = Nothing
        If _xmlDataManagers.TryGetValue(Wb, manager) Then manager.WorksheetAdded(Sh)
    End Sub
End Class
