Imports System.Collections.ObjectModel

''' <summary>Creates the concrete object managers (ObjectAdaptors).  Only one ObjectAdaptor 
''' can be instantiated per ObjectFactory.</summary>
''' <example> This example shows how to create an ObjectAdaptor. 
' <code>
' Dim objectAdaptor as IObjectAdaptor
' Dim systemAdaptor as ISystemAdaptor
' Dim libraryList as Collection
' Dim objectTypes as Collection
' Dim objectList as Collection
' 
' 'get a reference to the singleton system manager.
' systemAdaptor = SystemFactory.GetSystemAdaptor() 
' 
' 'get a reference to a new ObjectAdaptor.  This example references the SEQUELconnection (iSeries)
' 'object in th1e system manager's active connector.  For convenience, there is always only one active
' 'connection specified in a SEQUEL session.
' '(see SystemAdaptor for information on returning the active connection).
' objectAdaptor = objectFactory.GetObjectAdaptor(systemAdaptor.ActiveConnection("*PUBLIC").connection)
' 
' 'depending on context, make appropriate sizing calls for working with the object manager.  
' ObjectAdaptor.SetArraySizes()
' 
' 'Get a list of the libraries that the connection has access to.
' 'This library list can be used on subsequent GetObjectLists as a parameter to select the objects contained 
' 'in the specific library or libraries.
' libraryList = objectAdaptor.GetObjectLists("*LIB", Nothing, 0, "T")
' 
' 'Get a list of the object type specifying *ALL.  
' 'Ideally this would be called once in a process as it is static data and does not change
' 'unless a new PTF changes the response.  
' objectTypes = objectAdaptor.GetObjectTypes("*ALL")
' 
' 'Get a list of the tables in the library system "*USRLIBL" 
' objectList = objectAdaptor.GetObjectLists("*FILE", {"*USRLIBL"}, 0, "T")
' </code>
''' </example>
Public NotInheritable Class ObjectFactory

    ''' <summary>
    ''' The private constructor leaves only the shared factory method; NotInheritable stops
    ''' subclasses from adding instances.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Each call builds a new ObjectAdaptor bound to the given system adaptor. Nothing is
    ''' cached here, so callers that need to reuse one adaptor must keep the returned reference.
    ''' The argument is passed on without a null check.
    ''' </summary>
    Public Shared Function GetObjectAdaptor(ByVal systemAdaptor As ISystemAdaptor) As IObjectAdaptor
        Return New ObjectAdaptor(systemAdaptor)
    End Function

End Class
