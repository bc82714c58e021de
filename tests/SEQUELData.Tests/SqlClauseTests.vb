Imports SEQUEL.Data
Imports Xunit

' The SQL text rules the clause handling applies before any parser is asked.
Public Class SqlClauseTests

    <Fact>
    Public Sub CompressExpression_PutsStatementOnOneLineWithoutSpacesAroundOperators()
        ' Line breaks become single spaces and runs of spaces collapse. The spaces around = go,
        ' but the double space inside 'x  y' stays.
        Dim stmt As String = "SELECT a" & vbCrLf & "FROM t" & vbCrLf & "WHERE  a  =  'x  y'"
        Assert.Equal("SELECT a FROM t WHERE a='x  y'", modCommon.CompressExpression(stmt))
    End Sub

    <Fact>
    Public Sub CompressExpression_KeepsSpacesBetweenKeywordsAndAsterisk()
        ' The double space after * becomes a single space and is not removed.
        Assert.Equal("SELECT * FROM t", modCommon.CompressExpression("SELECT *  FROM t"))
    End Sub

    <Fact>
    Public Sub CompressExpression_KeepsTheSpaceBeforeSpecialValues()
        ' The space before the opening parenthesis goes, but the space before *LAST stays.
        Assert.Equal("WHERE a IN(*FIRST, *LAST)", modCommon.CompressExpression("WHERE a IN (*FIRST, *LAST)"))
    End Sub

    <Fact>
    Public Sub ClearQuotedStrings_MasksLiteralsAndParenthesesInPlace()
        Dim sql As String = "WHERE a = 'it''s' AND f(b(c)) > 0"
        ' With "#" as the mask, the five characters of it''s and the four inside f's outer
        ' parentheses become #. The length does not change.
        Dim masked As String = modCommon.ClearQuotedStrings(sql, "#", True)
        Assert.Equal("WHERE a = '#####' AND f(####) > 0", masked)
    End Sub

End Class
