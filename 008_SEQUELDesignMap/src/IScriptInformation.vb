Imports SEQUEL.Data

''' <summary>
''' Interface for pertinent information about the script being built
''' </summary>
Public Interface IScriptInformation

    ''' <summary>
    ''' Gets/sets the script statements
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ScriptCommands As IList(Of ScriptStatement)
End Interface
