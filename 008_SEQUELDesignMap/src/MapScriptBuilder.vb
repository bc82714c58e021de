Imports SEQUEL.Data

''' <summary>
''' Builds a map script: one command builder for each script type set in the script information
''' </summary>
Public Class MapScriptBuilder
    Implements IScriptBuilder

#Region "Public Methods"

    ''' <summary>
    ''' Builds the script as an ordered list of commands: the standard commands first, then the
    ''' web interface and the ViewPoint commands
    ''' </summary>
    ''' <param name="scriptInfo">An object that contains pertinent information about the script being built</param>
    ''' <param name="script">The script object that should be built</param>
    Public Sub BuildView(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation) Implements IScriptBuilder.BuildView
        If scriptInfo Is Nothing Then
            Throw New ArgumentNullException("scriptInfo", My.Resources.ExceptionScriptInformationNull)
        End If

        ' Every command runs the new view or refers to its output.
        If String.IsNullOrEmpty(scriptInfo.ViewLibrary) OrElse String.IsNullOrEmpty(scriptInfo.ViewName) Then
            Throw New ArgumentException(My.Resources.ExceptionViewRequired, "scriptInfo")
        End If

        For Each builder As IScriptCommandBuilder In GetCommandBuilders(scriptInfo.ScriptType)
            builder.BuildCommand(scriptInfo, script)
        Next
    End Sub

#End Region

#Region "Private Methods"

    Private Shared Function GetCommandBuilders(ByVal scriptType As ScriptBuilderScriptTypes) As IList(Of IScriptCommandBuilder)
        Dim builders As New List(Of IScriptCommandBuilder)

        If (scriptType And ScriptBuilderScriptTypes.Standard) = ScriptBuilderScriptTypes.Standard Then
            builders.Add(New MapStandardCommandBuilder())
        End If

        If (scriptType And ScriptBuilderScriptTypes.WebInterface) = ScriptBuilderScriptTypes.WebInterface Then
            builders.Add(New MapWebInterfaceCommandBuilder())
        End If

        If (scriptType And ScriptBuilderScriptTypes.ViewPoint) = ScriptBuilderScriptTypes.ViewPoint Then
            builders.Add(New MapViewPointCommandBuilder())
        End If

        Return builders
    End Function

    ''' <summary>
    ''' Adds a statement to the script
    ''' </summary>
    Friend Shared Sub AddStatement(ByVal script As IScriptInformation, ByVal statementType As ScriptStatement.StmtTypeEnum, ByVal text As String)
        Dim statement As New ScriptStatement()

        statement.CmdType = statementType
        statement.Command_Renamed = text
        script.ScriptCommands.Add(statement)
    End Sub

    ''' <summary>
    ''' A value inside a quoted host command parameter: single quotes are doubled
    ''' </summary>
    Friend Shared Function Quote(ByVal value As String) As String
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function

#End Region

End Class
