' Declares, within the partial SEQUELconnection class (a MarshalByRefObject, so callers in other
' application domains reach it by reference), a database description structure and three event
' delegate signatures.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports SequelParserInterop
Imports System.Security.Cryptography
Imports System.Web

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Utilities.Utilities
Imports SEQUEL.Common.Images
Imports SEQUEL.Common.Images.Images

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject

#Region "Connection Info"
    Friend Structure dataBaseInfoType
        Dim databaseName As String
        Dim platformType As String
        Dim schemaTerm As String
        Dim caseMatters As Boolean
    End Structure

    ''' <summary>
    ''' Every parameter is ByRef, so a handler can overwrite the caller's variables and the code
    ''' that raised the event sees those changes after the call returns.
    ''' </summary>
    Delegate Sub sqlAppDesignerEventEventHandler(ByRef eventType As String, ByRef LibraryName As String, ByRef ObjectName As String, ByRef optionFileName As String)
    Delegate Sub designerEventEventHandler(ByRef eventName As String, ByRef COMFormHwnd As Integer, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object, ByRef data5 As Object)
    Delegate Sub pdfOverlayEventEventHandler(ByRef eventName As String, ByRef data1 As Object, ByRef data2 As Object, ByRef data3 As Object, ByRef data4 As Object)

#End Region

End Class
