Imports SEQUEL.Data

''' <summary>
''' Interface for all the builders for the script builder
''' </summary>
Public Interface IScriptCommandBuilder

    ''' <summary>
    ''' Builds the commands that are specific to this builder
    ''' </summary>
    ''' <param name="scriptInfo">An object that contains pertinent information about the script being built</param>
    ''' <param name="script">The script object that should be built</param>
    ''' <remarks></remarks>
    Sub BuildCommand(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation)
End Interface
