Imports System.Windows.Forms
Imports SEQUEL.Data
Imports SEQUEL.iSeries

' The one connected system the wizard saves to: its connection makes objects that keep what is
' set on them and answer for the host when a view is validated and saved or a script is created.
Friend Class HostSystem
    Implements ISystemAdaptor

    ''' <summary>
    ''' Each entry is a header, "VIEW lib/name" or "SCRIPT lib/name", then a line feed and the saved
    ''' text, in the order the saves happen.
    ''' </summary>
    Public ReadOnly Saved As New List(Of String)
    ''' <summary>
    ''' Both FindConnection overloads return this same proxy, whatever system they are asked for.
    ''' </summary>
    Private ReadOnly connection As SEQUELconnection

    ''' <summary>
    ''' Every Add on the object list makes a new object and ignores its arguments. The connection
    ''' answers get_SEQUELobjects with that list, and every other call goes to the real objects.
    ''' </summary>
    Public Sub New()
        Dim objects As SEQUELobjects = HostAnswers.Wrap(New SEQUELobjects(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Add", Function(a) NewObject()}})
        connection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SEQUELobjects", Function(a) objects}})
    End Sub

    ''' <summary>
    ''' sql and statements are locals captured by the lambdas, so each object keeps its own values
    ''' between calls. CreateView saves whatever set_sqlStmt last stored, and ValidateSQLStmt always
    ''' passes. CreateScript needs set_ScriptStatements first, and it joins each statement's
    ''' CmdTypeA and Command_Renamed with line feeds.
    ''' </summary>
    Private Function NewObject() As SEQUELobject
        Dim o As New SEQUELobject() With {.SEQUELvariables = New SEQUELvariables()}
        Dim sql As String = ""
        Dim statements As ScriptStatements = Nothing
        Return HostAnswers.Wrap(o, New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"set_sqlStmt", Function(a) [Set](sql, CStr(a(0)))},
            {"ValidateSQLStmt", Function(a) True},
            {"CreateView", Function(a) Record(String.Format("VIEW {0}/{1}", a(0), a(1)), sql)},
            {"set_ScriptStatements", Function(a) [Set](statements, CType(a(0), ScriptStatements))},
            {"CreateScript", Function(a) Record(String.Format("SCRIPT {0}/{1}", a(0), a(1)),
                                                 String.Join(vbLf, statements.Cast(Of ScriptStatement)().Select(Function(s) s.CmdTypeA & s.Command_Renamed)))}})
    End Function

    ''' <summary>
    ''' Assigns through ByRef to the captured local. It returns Nothing because a setter call has no
    ''' value to give back in the return message.
    ''' </summary>
    Private Shared Function [Set](Of T)(ByRef field As T, value As T) As Object
        field = value
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True so that both CreateView and CreateScript report a successful save.
    ''' </summary>
    Private Function Record(what As String, text As String) As Boolean
        Saved.Add(what & vbLf & text)
        Return True
    End Function

    ''' <summary>
    ''' Opening always succeeds and does nothing, because the one connection already exists.
    ''' </summary>
    Public Function OpenConnection(serverName As String) As Boolean Implements ISystemAdaptor.OpenConnection
        Return True
    End Function

    Public Function FindConnection(systemName As String) As SEQUELconnection Implements ISystemAdaptor.FindConnection
        Return connection
    End Function

    Public Function FindConnection(systemName As ISystemInfo) As SEQUELconnection Implements ISystemAdaptor.FindConnection
        Return connection
    End Function

    ''' <summary>
    ''' Nothing is held that needs releasing.
    ''' </summary>
    Public Sub Dispose() Implements ISystemAdaptor.Dispose
    End Sub

    ''' <summary>
    ''' There is only the single connection built in New.
    ''' </summary>
    Public ReadOnly Property ConnectionCount As Integer Implements ISystemAdaptor.ConnectionCount
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' These members are not answered. A call to any of them throws NotSupportedException instead
    ''' of returning a made-up value.
    ''' </summary>
    Public Function GetSystems() As IList(Of ISystemInfo) Implements ISystemAdaptor.GetSystems
        Throw New NotSupportedException()
    End Function

    Public Function GetDefaultSystem() As String Implements ISystemAdaptor.GetDefaultSystem
        Throw New NotSupportedException()
    End Function

    Public Function IsSystemActive(system As ISystemInfo) As Boolean Implements ISystemAdaptor.IsSystemActive
        Throw New NotSupportedException()
    End Function

    Public Function GetSystem(systemName As String) As ISystemInfo Implements ISystemAdaptor.GetSystem
        Throw New NotSupportedException()
    End Function

    Public Function CreateConnection(serverName As String) As SEQUELconnection Implements ISystemAdaptor.CreateConnection
        Throw New NotSupportedException()
    End Function

    Public Function ShowOpenViewDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, helpContextId As Integer, parentForm As IWin32Window) As DialogResult Implements ISystemAdaptor.ShowOpenViewDialog
        Throw New NotSupportedException()
    End Function

    Public Function ShowSaveViewDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, helpContextId As Integer, parentForm As IWin32Window) As DialogResult Implements ISystemAdaptor.ShowSaveViewDialog
        Throw New NotSupportedException()
    End Function

    Public Function ShowOpenTableDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, helpContextId As Integer, parentForm As IWin32Window) As DialogResult Implements ISystemAdaptor.ShowOpenTableDialog
        Throw New NotSupportedException()
    End Function

    Public Function ShowSaveScriptDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, helpContextId As Integer, parentForm As IWin32Window) As DialogResult Implements ISystemAdaptor.ShowSaveScriptDialog
        Throw New NotSupportedException()
    End Function

    Public Function ShowSaveIfsDialog(system As ISystemInfo, ByRef fileName As String, typeFilter As String, filterIndex As Integer, helpContextId As Integer, parentForm As IWin32Window) As DialogResult Implements ISystemAdaptor.ShowSaveIfsDialog
        Throw New NotSupportedException()
    End Function

    Public Function IfsObjectExists(system As ISystemInfo, objName As String) As Boolean Implements ISystemAdaptor.IfsObjectExists
        Throw New NotSupportedException()
    End Function

    Public Function IfsObjectIsDir(system As ISystemInfo, objName As String) As Boolean Implements ISystemAdaptor.IfsObjectIsDir
        Throw New NotSupportedException()
    End Function

    Public Function ObjectExists(system As ISystemInfo, libaryName As String, objectName As String) As Boolean Implements ISystemAdaptor.ObjectExists
        Throw New NotSupportedException()
    End Function

    Public Function GetProgress() As Object Implements ISystemAdaptor.GetProgress
        Throw New NotSupportedException()
    End Function

    ''' <summary>
    ''' Message visibility has no effect here.
    ''' </summary>
    Public Sub SetVisibleMessages(setVisible As Boolean) Implements ISystemAdaptor.SetVisibleMessages
    End Sub
End Class
