Imports System.Reflection
Imports SEQUEL.Data
Imports Xunit

' A script's statements as the host hands them over its data queue: a numbered record starts a
' statement (its type flag at 11, "*" comment, "C" command, " " plain line), any other record
' continues it.
Public Class ScriptStatementTests

    ''' <summary>
    ''' The script object's private fields are set directly, using these flags.
    ''' </summary>
    Private Const Inside As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Loaded(ParamArray records() As String) As ScriptStatements
        ' Each DQSndRcv call hands out the next record. Once the queue is empty, every further
        ' reply is an empty string.
        Dim queue As New Queue(Of String)(records)
        Dim connection As SEQUELconnection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"set_PgmParm", Function(a) Nothing}, {"CallPgm", Function(a) Nothing}, {"get_PgmReturn", Function(a) ""},
            {"DQSndRcv", Function(a)
                             ' The record is written into the call's third argument, which is
                             ' where the received data comes back.
                             a(2) = If(queue.Count > 0, queue.Dequeue(), "")
                             Return Nothing
                         End Function}})
        Dim script As New SEQUELobject()
        ' The connection, script name and library are set in private fields, so reading
        ' ScriptStatements loads through this connection.
        GetType(SEQUELobject).GetField("SQConnection", Inside).SetValue(script, connection)
        GetType(SEQUELobject).GetField("mvarScriptName", Inside).SetValue(script, "MYSCRIPT")
        GetType(SEQUELobject).GetField("mvarScriptLibrary", Inside).SetValue(script, "SEQUEL")
        Return script.ScriptStatements
    End Function

    <Fact>
    Public Sub LoadedStatements_KeepTheirOwnTypes_AndShortContinuationRecords()
        ' In numbered records, position 11 holds the type flag ("*", " ", "C") and the text
        ' follows it. The unnumbered "(*)" record continues statement 3.
        Dim statements As ScriptStatements = Loaded("    100001*Sales by city",
                                                    "    200002 ",
                                                    "    300003CEXECUTE VIEW(SEQUEL/MYVIEW) OUTPUT",
                                                    "(*)")
        ' Exactly three statements come out, in order: a comment, an empty line and a host
        ' command.
        Assert.Equal(New ScriptStatement.StmtTypeEnum() {ScriptStatement.StmtTypeEnum.Comment, ScriptStatement.StmtTypeEnum.EmptyLine, ScriptStatement.StmtTypeEnum.Hostcommand},
                     statements.Cast(Of ScriptStatement)().Select(Function(s) s.CmdType).ToArray())
        ' The continuation is joined with no space between, which gives OUTPUT(*).
        Assert.Equal("EXECUTE VIEW(SEQUEL/MYVIEW) OUTPUT(*)", statements.Item("3").Command_Renamed)
    End Sub

End Class
