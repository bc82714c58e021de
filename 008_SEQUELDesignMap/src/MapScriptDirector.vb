Imports SEQUEL.Data

''' <summary>
''' Directs a script builder to build the script that goes with a map view
''' </summary>
Public Class MapScriptDirector
    Implements IScriptDirector

    ''' <summary>
    ''' Builds the statements of the map script with the given builder
    ''' </summary>
    ''' <param name="scriptBuilder">The builder used to generate the parts of the script</param>
    ''' <param name="scriptInfo">An object that contains pertinent information about the script being built</param>
    ''' <param name="script">The script object that should be built</param>
    Public Sub Buildup(ByVal scriptBuilder As IScriptBuilder, ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation) Implements IScriptDirector.Buildup
        If scriptBuilder Is Nothing Then
            Throw New ArgumentNullException("scriptBuilder", My.Resources.ExceptionScriptBuilderNull)
        End If

        If scriptInfo Is Nothing Then
            Throw New ArgumentNullException("scriptInfo", My.Resources.ExceptionScriptInformationNull)
        End If

        If script Is Nothing Then
            Throw New ArgumentNullException("script", My.Resources.ExceptionObjectNull)
        End If

        If script.ScriptCommands Is Nothing Then
            script.ScriptCommands = New List(Of ScriptStatement)
        End If

        scriptBuilder.BuildView(scriptInfo, script)
    End Sub

End Class
