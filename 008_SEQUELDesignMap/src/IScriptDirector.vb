Imports SEQUEL.Data

''' <summary>
''' Interface for a director for a script builder
''' </summary>
Public Interface IScriptDirector

    ''' <summary>
    ''' Builds the parts of the script according to the type of script being built
    ''' </summary>
    ''' <param name="scriptBuilder">The builder used to generate the parts of the script</param>
    ''' <param name="scriptInfo">An object that contains pertinent information about the script being built</param>
    ''' <param name="script">The script object that should be built</param>
    ''' <remarks></remarks>
    Sub Buildup(ByVal scriptBuilder As IScriptBuilder, ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation)
End Interface
