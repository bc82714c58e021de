Imports SEQUEL.Data

''' <summary>
''' The web interface part of a map script: the web interface shows the map page when the script
''' has run
''' </summary>
Public Class MapWebInterfaceCommandBuilder
    Implements IScriptCommandBuilder

    Private Const ShowPageCommand As String = "WEBLINK URL({0})"

    Public Sub BuildCommand(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation) Implements IScriptCommandBuilder.BuildCommand
        MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Comment, "Show the map in the web interface")
        MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Hostcommand, String.Format(My.Application.Culture, ShowPageCommand, MapScriptBuilder.Quote(scriptInfo.HtmlPage)))
    End Sub

End Class
