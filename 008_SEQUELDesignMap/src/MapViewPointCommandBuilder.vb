Imports SEQUEL.Data

''' <summary>
''' The ViewPoint part of a map script: the PC that runs the script opens the map page
''' </summary>
Public Class MapViewPointCommandBuilder
    Implements IScriptCommandBuilder

    Private Const OpenPageCommand As String = "STRPCCMD PCCMD({0}) PAUSE(*NO)"

    Public Sub BuildCommand(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation) Implements IScriptCommandBuilder.BuildCommand
        MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Comment, "Show the map in ViewPoint")
        MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Hostcommand, String.Format(My.Application.Culture, OpenPageCommand, MapScriptBuilder.Quote("START " & scriptInfo.HtmlPage)))
    End Sub

End Class
