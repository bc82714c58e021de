Imports SEQUEL.Data

''' <summary>
''' The standard part of a map script: runs the map view into its XML file on the IFS and sends the
''' XML file and the map page to the FTP server when asked to
''' </summary>
Public Class MapStandardCommandBuilder
    Implements IScriptCommandBuilder

    Private Const RunViewCommand As String = "EXECUTE VIEW({0}/{1}) OUTPUT(*IFS) TOSTMF({2}) DOCTYPE(*XML) REPLACE(*YES)"
    Private Const FtpCommand As String = "FTPSTMF SERVER({0}) USER({1}) PASSWORD({2}) STMF({3}) RMTDIR({4})"

    Public Sub BuildCommand(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation) Implements IScriptCommandBuilder.BuildCommand
        With scriptInfo
            MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Comment, String.Format(My.Application.Culture, "Map data of view {0}/{1}", .ViewLibrary, .ViewName))

            If .CreateXml Then
                MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Hostcommand, String.Format(My.Application.Culture, RunViewCommand, .ViewLibrary, .ViewName, MapScriptBuilder.Quote(.XmlFileLocation)))

                If .FtpFile Then
                    AddFtpStatement(scriptInfo, script, .XmlFileLocation)
                End If
            End If

            If .FtpMapPage Then
                AddFtpStatement(scriptInfo, script, .MapPageLocation)
            End If
        End With
    End Sub

    Private Shared Sub AddFtpStatement(ByVal scriptInfo As IScriptBuilderInformation, ByVal script As IScriptInformation, ByVal streamFile As String)
        With scriptInfo
            MapScriptBuilder.AddStatement(script, ScriptStatement.StmtTypeEnum.Hostcommand, String.Format(My.Application.Culture, FtpCommand, MapScriptBuilder.Quote(.FtpServer), MapScriptBuilder.Quote(.FtpUserName), MapScriptBuilder.Quote(.FtpPassword), MapScriptBuilder.Quote(streamFile), MapScriptBuilder.Quote(.FtpLocation)))
        End With
    End Sub

End Class
