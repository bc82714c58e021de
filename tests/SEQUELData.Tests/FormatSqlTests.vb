Imports System.Windows.Forms
Imports SEQUEL.Data
Imports Xunit

' The SQL formatter for *SERVER syntax (ClsFormatSQL, reached through IFormatSql) and the variable
' reference check used when variables are merged into a statement.
Public Class FormatSqlTests

    ''' <summary>
    ''' ClsFormatSQL is built by reflection with "*SQL", "*SERVER" and a new connection, and is used
    ''' only through IFormatSql.
    ''' </summary>
    Private Shared Function NewServerFormatter() As IFormatSql
        Dim formatter As Type = GetType(IFormatSql).Assembly.GetType("SEQUEL.Data.ClsFormatSQL")
        Return CType(Activator.CreateInstance(formatter, New Object() {"*SQL", "*SERVER", New SEQUELconnection()}), IFormatSql)
    End Function

    <Fact>
    Public Sub WordWrapOnly_BreaksBeforeJoinAndFetchFirstAndLeavesTheCachedFormatAlone()
        Dim fmt As IFormatSql = NewServerFormatter()
        Using rtb As New RichTextBox()
            rtb.Width = 800
            Dim stmt As String = "SELECT A, B FROM T WHERE A = 1"
            ' The first call formats the statement. The second call's result is kept as the text
            ' that the word-wrap-only call must leave unchanged.
            fmt.FormatSQL(stmt, rtb)
            Dim formatted As String = fmt.FormatSQL(stmt, rtb)

            Dim other As String = "SELECT A FROM T1 JOIN T2 ON T1.K = T2.K FETCH FIRST 5 ROWS ONLY"
            ' True as the last argument selects word-wrap-only formatting. The result is split on
            ' CR LF so that single lines can be checked.
            Dim lines() As String = Split(fmt.FormatSQL(other, rtb, 0, Nothing, True), vbCrLf)
            Assert.Contains(lines, Function(l) l.TrimStart().StartsWith("JOIN T2"))
            Assert.Contains(lines, Function(l) l.TrimStart().StartsWith("FETCH FIRST 5"))

            ' Formatting the first statement again must give exactly the text it gave before the
            ' other statement was wrapped.
            Assert.Equal(formatted, fmt.FormatSQL(stmt, rtb))
        End Using
    End Sub

    <Fact>
    Public Sub UnionAll_KeepsAllBeforeALineBreakAndIsGoneAfterAStatementWithoutUnion()
        Dim fmt As IFormatSql = NewServerFormatter()
        Using rtb As New RichTextBox()
            rtb.Width = 800
            Dim stmt As String = "SELECT A FROM T UNION ALL" & vbCrLf & "SELECT B FROM U"
            Assert.Contains("UNION ALL", fmt.FormatSQL(stmt, rtb))
            ' Entry 7 of the formatter's default property must read False after a statement that
            ' ends a line with UNION ALL.
            Assert.False(fmt(7))

            stmt = "SELECT A FROM T"
            fmt.FormatSQL(stmt, rtb)
            ' After a statement with no UNION, the same entry must read True again.
            Assert.True(fmt(7))
        End Using
    End Sub

    <Fact>
    Public Sub IsAVar_RejectsTheStartOfALongerNameEndingTheStatement()
        ' IsAVar is a public shared method of modParser. It takes the text, a Short position and
        ' the variable name.
        Dim isAVar As Reflection.MethodInfo = GetType(IFormatSql).Assembly.GetType("SEQUEL.Data.modParser").GetMethod("IsAVar")
        Assert.True(CBool(isAVar.Invoke(Nothing, New Object() {"WHERE A = VAR", CShort(11), "VAR"})))
        ' Position 11 is where VAR starts in both strings, counting from 1. Because VAR1 carries
        ' the name on, that match is refused.
        Assert.False(CBool(isAVar.Invoke(Nothing, New Object() {"WHERE A = VAR1", CShort(11), "VAR"})))
    End Sub

End Class
