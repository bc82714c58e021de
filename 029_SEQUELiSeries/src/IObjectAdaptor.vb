' Declares how SEQUEL objects are created by system, library and name, removed, and run as
' scripts.
Imports SEQUEL.Data
Public Interface IObjectAdaptor
    ''' <summary>
    ''' CreateObjectSafe takes the same four parameters, and the three-argument overload leaves out
    ''' the existing object.
    ''' </summary>
    Function CreateObject(systemName As String, libraryName As String, objectName As String, existingObject As SEQUELobject) As SEQUELobject
    Function CreateObject(systemName As String, libraryName As String, objectName As String) As SEQUELobject
    Function CreateObjectSafe(systemName As String, libraryName As String, objectName As String, existingObject As SEQUELobject) As SEQUELobject
    Sub RemoveObject(objectToRemove As SEQUELobject)
    Function RunScript(script As SEQUELobject) As String
    Sub Dispose()
End Interface
