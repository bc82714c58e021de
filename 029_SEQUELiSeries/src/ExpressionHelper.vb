Imports System.Text.RegularExpressions

Public Class ExpressionHelper
    Implements IExpressionHelper

    ''' <summary>
    ''' Makes sure every table referenced in the expression text appears in the query's FROM
    ''' list. The formatter's FROM clause is fetched only when at least one reference exists.
    ''' </summary>
    Public Sub CheckReferences(ByVal expressionClause As IExpressionClause, ByVal queryInfo As IQueryInformation, ByVal viewFormatter As IViewFormatAdaptor) Implements IExpressionHelper.CheckReferences
        Dim expressionText As String = expressionClause.ExpressionText
        Dim columnReferences As IList(Of ISelectClauseInformation) = viewFormatter.GetColumnReferences(expressionText, True)
        Dim fromClause As IList(Of IFromClauseInformation)
        Dim reference As ISelectClauseInformation

        If columnReferences.Count > 0 Then
            fromClause = viewFormatter.GetFromClause()
            For Each reference In columnReferences
                CheckReference(expressionClause, queryInfo, viewFormatter, fromClause, reference)
            Next
        End If
    End Sub

    Private Shared Sub CheckReference(ByVal expressionClause As IExpressionClause, ByVal queryInfo As IQueryInformation, ByVal viewFormatter As IViewFormatAdaptor, ByVal fromClause As IList(Of IFromClauseInformation), ByVal reference As ISelectClauseInformation)
        ' An empty qualifier is resolved through the view formatter. A numeric qualifier, such
        ' as "2", is taken as a 1-based position in fromClause. Any other qualifier is matched
        ' as a file or correlation name.
        If String.IsNullOrEmpty(reference.FileName) Then
            CheckReferencesUnqualified(queryInfo, fromClause, reference, viewFormatter)
        ElseIf Common.Utilities.Utility.IsInteger(reference.FileName) Then
            CheckReferencesNumbers(expressionClause, queryInfo, fromClause, reference)
        Else
            VerifyReferenceFrom(queryInfo, fromClause, reference)
        End If
    End Sub

    ''' <summary>
    ''' Verify if the table reference is in the FROM clause.
    ''' </summary>
    ''' <param name="queryInfo">The SELECT statement</param>
    ''' <param name="fromClause">The list of table in the FROM clause</param>
    ''' <param name="reference">The qualifier to look for in the FROM clause.</param>
    Private Shared Sub VerifyReferenceFrom(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation), ByVal reference As ISelectClauseInformation)
        Dim desiredTable As String = reference.FileName
        Dim table As IFromClauseInformation
        For Each table In fromClause
            ' Matches the file or correlation name, ignoring case. The first match is added to
            ' the query FROM list unless it is already there. With no match, the query is left
            ' unchanged.
            If table.File.Equals(desiredTable, StringComparison.CurrentCultureIgnoreCase) OrElse _
             table.Correlation.Equals(desiredTable, StringComparison.CurrentCultureIgnoreCase) Then
                If queryInfo.FromClause.IndexOf(table) <> -1 Then Exit For 'found it, don't need to add it again.
                queryInfo.FromClause.Add(table)
                Return
            End If
        Next
    End Sub

    Private Shared Sub CheckReferencesNumbers(ByVal expressionClause As IExpressionClause, ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation), ByVal reference As ISelectClauseInformation)
        Dim referenceFileOption As Integer
        Dim referenceFileIndex As Integer

        ' The qualifier is 1-based: "2" selects fromClause(1).
        Integer.TryParse(reference.FileName, referenceFileOption)
        '1. Check to see if table is in current FROM clause
        If fromClause(referenceFileOption - 1) IsNot Nothing Then
            '2. If found, update reference based on query FROM clause.
            referenceFileIndex = queryInfo.FromClause.IndexOf(fromClause(referenceFileOption - 1)) + 1
            If referenceFileIndex = 0 Then
                queryInfo.FromClause.Add(fromClause(referenceFileOption - 1))
                referenceFileIndex = queryInfo.FromClause.IndexOf(fromClause(referenceFileOption - 1)) + 1
            End If
            If referenceFileIndex = 0 Then Throw New ArgumentOutOfRangeException("Could not find from clause.")
            If referenceFileOption = referenceFileIndex Then Return 'They are the same, don't change.
            ' Renumbers the qualifier to the table's 1-based position in the query's own FROM
            ' list. Example: ".2" becomes ".1" when that table is first there. Only a whole
            ' ".2" qualifier is changed; ".25" and "3.2" are left as they are.
            expressionClause.ExpressionText = Regex.Replace(expressionClause.ExpressionText, String.Concat("(?<!\b\d+)\.", Regex.Escape(reference.FileName), "(?!\d)"), String.Concat(".", referenceFileIndex.ToString(My.Application.Culture)))
        End If
    End Sub

    Private Shared Sub CheckReferencesUnqualified(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation), ByVal reference As ISelectClauseInformation, ByVal viewFormatter As IViewFormatAdaptor)
        '1. Check to see if table is in current FROM clause
        Dim columnReference As String = viewFormatter.GetUnresolvedFieldFile(reference.FieldName)
        Dim desiredTable As String = columnReference
        Dim table As IFromClauseInformation
        For Each table In fromClause
            If table.File.Equals(desiredTable, StringComparison.CurrentCultureIgnoreCase) OrElse _
             table.Correlation.Equals(desiredTable, StringComparison.CurrentCultureIgnoreCase) Then
                If queryInfo.FromClause.IndexOf(table) <> -1 Then Exit For 'found it, don't need to add it again.
                queryInfo.FromClause.Add(table)
                Return
            End If
        Next
    End Sub

End Class
