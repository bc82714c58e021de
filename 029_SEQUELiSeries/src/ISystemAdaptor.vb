' Declares access to configured systems: listing them, finding, creating and opening connections,
' and checking whether library or IFS objects exist. Dialog methods show open and save pickers for
' views, tables, scripts and IFS files. They return the chosen names through ByRef arguments
' together with a DialogResult. Implementers are released through an explicit Dispose.
Imports System.Windows.Forms
Imports SEQUEL.Data
Public Interface ISystemAdaptor
    Sub Dispose()
    ReadOnly Property ConnectionCount() As Integer
    Function GetSystems() As IList(Of ISystemInfo)

    Function GetDefaultSystem() As String

    ' Is the system active?
    Function IsSystemActive(system As ISystemInfo) As Boolean

    ' Get a system
    Function GetSystem(systemName As String) As ISystemInfo

    ''' <summary>
    ''' FindConnection is overloaded to take either a system name or an ISystemInfo.
    ''' </summary>
    Function FindConnection(systemName As String) As SEQUELconnection
    Function FindConnection(systemName As ISystemInfo) As SEQUELconnection
    Function CreateConnection(serverName As String) As SEQUELconnection
    Function OpenConnection(serverName As String) As Boolean
    ''' <summary>
    ''' libraryName and viewName are ByRef, so the caller passes starting values and reads back the
    ''' selection; check the DialogResult before using them.
    ''' </summary>
    Function ShowOpenViewDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String,
                                helpContextId As Integer, parentForm As IWin32Window) As System.Windows.Forms.DialogResult
    Function ShowSaveViewDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String,
                                helpContextId As Integer, parentForm As IWin32Window) As System.Windows.Forms.DialogResult
    Function ShowOpenTableDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String,
                                helpContextId As Integer, parentForm As IWin32Window) As System.Windows.Forms.DialogResult
    Function ShowSaveScriptDialog(system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String,
                                  helpContextId As Integer, parentForm As IWin32Window) As System.Windows.Forms.DialogResult
    ''' <summary>
    ''' Unlike the other dialogs, this one returns a single ByRef fileName and takes typeFilter and
    ''' filterIndex.
    ''' </summary>
    Function ShowSaveIfsDialog(system As ISystemInfo, ByRef fileName As String, typeFilter As String, filterIndex As Integer,
                               helpContextId As Integer, parentForm As IWin32Window) As System.Windows.Forms.DialogResult

    Function IfsObjectExists(system As ISystemInfo, objName As String) As Boolean
    Function IfsObjectIsDir(system As ISystemInfo, objName As String) As Boolean
    Function ObjectExists(system As ISystemInfo, libaryName As String, objectName As String) As Boolean

    Function GetProgress() As Object
    Sub SetVisibleMessages(setVisible As Boolean)
End Interface
