Imports SEQUEL.Data

''' <summary>
''' Interface for creating the script
''' </summary>
Public Interface IScriptBuilder

    ''' <summary>
    ''' Builds the script object as an ordered list of commands
    ''' </summary>
    ''' <param name="scriptInfo">An object that contains pertinent information about the script being built</param>
    ''' <param name="script">The script object that should be built</param>
    ''' <remarks></remarks>
    Sub BuildView(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation)
End Interface
