Imports System.Runtime.InteropServices

''' <summary>
''' This interface will be used to adapt the proper values from 
''' one to the other.
''' 
''' This is needed for conversion and comparision methods
''' </summary>
''' <typeparam name="T">A class with properties that need conversion</typeparam>
''' <remarks></remarks>
<ComVisible(False)> _
Interface IPropertyAdaptor(Of T)
    ''' <summary>
    ''' Converts a class of a given type to a string to be stored in 
    ''' a single XClass Property as a string or variant
    ''' </summary>
    ''' <param name="fromClass">Class being written out</param>
    ''' <returns>String containing all the values not inherited</returns>
    ''' <remarks></remarks>
    Function PropertyToString(ByVal fromClass As T) As String

    ''' <summary>
    ''' Restores the values from GetProperties String back into the class 
    ''' properlly represented
    ''' </summary>
    ''' <param name="fromString">String containing the properties to expand</param>
    ''' <param name="toClass">Class of proper type to expand to</param>
    ''' <remarks></remarks>
    Sub StringToClass(ByVal fromString As String, ByRef toClass As T)
End Interface
