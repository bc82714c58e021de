Imports SEQUEL.Data

''' <summary>Provides the class factory for the library.</summary>
''' <example>
''' This example shows how to instantiate a new ISystemInformation object based on the
''' current active connection, and display the properties of the ISystemInformation object:
''' <code>
' Dim systemAdaptor as ISystemAdaptor
' Dim systemInfo as ISystemInfo
' Dim connection as SEQUELconnection
' 
' systemAdaptor = SystemFactory.GetSystemAdaptor()
' connection = systemAdaptor.ActiveConnection("*PUBLIC")
' systemInfo = SystemFactory.GetSystemInfo(connection)
' systemInfo.Display
''' </code>
''' </example>
''' <remarks>This is a singleton class.  Only one can be instantiated.</remarks>
Public NotInheritable Class SystemFactory
    ''' <summary>this is the local reference to Sequel Connections.  This is a property to hold the 
    ''' active SEQEULConnections object.</summary>
    Private Shared _forceConnections As SEQUELconnections
    Private Sub New()
    End Sub

    ''' <summary>Gets the System Adaptor singleton.</summary>
    Public Shared Function GetSystemAdaptor() As ISystemAdaptor
        Return SystemAdaptor.GetObject()
    End Function

    ''' <summary>
    ''' Throws only when _forceConnections holds a different connections object; passing that
    ''' same object again is accepted.
    ''' </summary>
    Public Shared Function GetSystemAdaptor(ByVal activeConnections As SEQUELconnections) As ISystemAdaptor
        If (_forceConnections IsNot Nothing) AndAlso (_forceConnections IsNot activeConnections) Then
            Throw New NotImplementedException(My.Resources.ExceptionRepeatForce)
        End If
        _forceConnections = activeConnections
        Dim adaptor As SystemAdaptor = SystemAdaptor.GetObject()
        ' Binds to the shared singleton, so every holder of the adaptor shares the same
        ' active connections; only the first connections object passed is accepted.
        adaptor._activeConnections = activeConnections
        Return adaptor
    End Function

    ''' <summary>Returns a new instance of the ISystemInfo object.</summary>
    Public Shared Function GetSystemInfo() As ISystemInfo
        ' Unlike the system adaptor, this returns a new instance on every call.
        Return New SystemInfo()
    End Function

    ''' <summary>Is a system adaptor instantiated.</summary>
    ''' <returns>True if the system adaptor is instantiated.</returns>
    ''' <remarks>This probably should have remained protected, but was declared 
    ''' as public earlier.</remarks>
    Public Shared Function MustDisposeSystemAdaptor() As Boolean
        Return SystemAdaptor.IsInstantiated()
    End Function

    Public Shared Sub Dispose()
        ' Disposes only when an instance exists, so calling this with no adaptor created does
        ' nothing here.
        If MustDisposeSystemAdaptor() Then
            SystemAdaptor.GetObject.Dispose()
        End If
    End Sub

End Class
