' Copies the template view's join type and join clauses into a query, then adds joins and files
' needed to link every pair of files in the query's from clause. Build sets the view formatter's
' view first, since every join and from lookup reads through it. Join sides without a file name
' are filled from the formatter. A join is kept only when both its files are already in the from
' clause, or when an unnamed side is a select field. EnsureFromPath then searches the template
' joins between each pair of from files, appending the joins and from entries found on any path.
Imports SEQUEL.iSeries

''' <summary>
''' Builds Query Information Join Clause from View
''' </summary>
Public Class FromTemplateJoinBuilder
    Implements IViewJoinBuilder

    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor

    Public Sub Build(ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation) Implements IViewJoinBuilder.Build

        If viewInfo Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewInformationNull)
        End If

        _viewFormatter.FormatObject = viewInfo.TemplateView

        SaveJoinType(queryInfo)
        AddJoinClauses(queryInfo)
        ' Runs last, after the direct joins are in place; the path search may append further joins
        ' and from files to the query.
        EnsureFromPath(viewInfo, queryInfo)
    End Sub

    Private Sub SaveJoinType(ByVal queryInfo As IQueryInformation)

        queryInfo.JoinType = _viewFormatter.GetJoinType()

    End Sub

    Private Sub AddJoinClauses(ByVal queryInfo As IQueryInformation)

        Dim joinClauses As IList(Of IJoinClauseInformation) = _viewFormatter.GetJoinClause
        For Each JoinClause As IJoinClauseInformation In joinClauses
            AddJoinClause(queryInfo, JoinClause)
        Next
    End Sub

    Private Sub AddJoinClause(ByVal queryInfo As IQueryInformation, ByVal joinClause As IJoinClauseInformation)

        ' Resolution happens before the inclusion test, so the derived-field branches in
        ' IsFileIncluded apply only where no file name could be resolved.
        ResolveJoinFieldFile(joinClause)

        If IsFileIncluded(queryInfo, joinClause) Then
            queryInfo.JoinClause.Add(joinClause)
        End If
    End Sub

    Private Shared Function IsFileIncluded(ByVal queryInfo As IQueryInformation, ByVal joinClause As IJoinClauseInformation) As Boolean
        ' Only include the join if the from clause contains the file names
        ' exception made for derived fields.
        Dim result As Boolean
        ' The left side is tried first; an empty left file whose field is not selected falls
        ' through to the right-side check and then to the standard test.
        If String.IsNullOrEmpty(joinClause.LeftFileName) AndAlso IsFileIncludedDerived(queryInfo, joinClause.LeftFieldName) Then
            result = True
        ElseIf String.IsNullOrEmpty(joinClause.RightFileName) AndAlso IsFileIncludedDerived(queryInfo, joinClause.RightFieldName) Then
            result = True
        Else
            result = IsFileIncludedStandard(queryInfo, joinClause)
        End If
        Return result
    End Function

    Private Shared Function IsFileIncludedStandard(ByVal queryInfo As IQueryInformation, ByVal joinClause As IJoinClauseInformation) As Boolean

        Dim foundLeft, foundRight As Boolean
        ' Both file names must equal some from entry's File using the = operator; for example a
        ' join of CUST to ORDERS with only CUST in the from clause returns False.
        For Each fromClauseItem As IFromClauseInformation In queryInfo.FromClause

            If fromClauseItem.File = joinClause.LeftFileName Then
                foundLeft = True
            End If

            If fromClauseItem.File = joinClause.RightFileName Then
                foundRight = True
            End If

            If foundLeft AndAlso foundRight Then
                Exit For
            End If
        Next

        If Not foundLeft OrElse Not foundRight Then
            Return False
        End If

        Return True
    End Function

    Private Shared Function IsFileIncludedDerived(ByVal queryInfo As IQueryInformation, ByVal fieldName As String) As Boolean

        Dim foundDerived As Boolean
        ' The loop does not stop at a match; any select column with that field name makes the
        ' result True.
        For Each selectColumn As ISelectClauseInformation In queryInfo.SelectClause
            If selectColumn.FieldName = fieldName Then
                foundDerived = True
            End If
        Next

        Return foundDerived
    End Function

    Private Sub ResolveJoinFieldFile(ByVal joinClause As IJoinClauseInformation) ' called for side effect

        ' Each side's file is looked up only when its file name is empty and its field name is
        ' given.
        If String.IsNullOrEmpty(joinClause.LeftFileName) And Not String.IsNullOrEmpty(joinClause.LeftFieldName) Then
            joinClause.LeftFileName = _viewFormatter.GetUnresolvedFieldFile(joinClause.LeftFieldName)
        End If

        If String.IsNullOrEmpty(joinClause.RightFileName) AndAlso Not String.IsNullOrEmpty(joinClause.RightFieldName) Then
            joinClause.RightFileName = _viewFormatter.GetUnresolvedFieldFile(joinClause.RightFieldName)
        End If
    End Sub

    Private Sub EnsureFromPath(ByVal viewinfo As IViewInformation, ByVal queryInfo As IQueryInformation)

        ' VB evaluates For bounds once on entry, so the outer range covers only the original from
        ' files, while each inner loop reads the current Count and can reach files appended by
        ' earlier IsPath calls.
        Dim count As Integer = queryInfo.FromClause.Count - 1
        For outerFromIndex As Integer = 0 To count
            For innerFromIndex As Integer = outerFromIndex + 1 To queryInfo.FromClause.Count - 1
                ' The Boolean result is ignored; IsPath is called only to add joins and from files
                ' along any path it finds.
                IsPath(queryInfo.FromClause.Item(outerFromIndex), queryInfo.FromClause.Item(innerFromIndex), viewinfo, queryInfo)
            Next
        Next
    End Sub

    Private Function IsPath(ByVal fromFile As IFromClauseInformation, ByVal toFile As IFromClauseInformation, _
        ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) As Boolean
        Return IsPath(fromFile.File, toFile.File, viewInfo, queryInfo, Nothing)
    End Function

    Private Function IsPath(ByVal fromFile As String, ByVal toFile As String, _
        ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation, _
        ByVal excludeList As IList(Of String)) As Boolean

        ' The same list is passed down and mutated through the recursion, so files visited in one
        ' branch stay excluded for later branches and sibling joins.
        Dim tickList As IList(Of String)
        If excludeList Is Nothing Then
            tickList = New List(Of String)
        Else
            tickList = excludeList
        End If

        Dim rightFile As String
        Dim leftFile As String
        Dim result As Boolean
        Dim joinClauses As IList(Of IJoinClauseInformation) = _viewFormatter.GetJoinClause

        For count As Integer = 0 To joinClauses.Count - 1
            Dim joinClause As IJoinClauseInformation = joinClauses.Item(count)
            Dim include As Boolean = False

            ' Setting include to True means this join is skipped: it touches a visited file other
            ' than the current fromFile.
            For excludeIndex As Integer = 0 To tickList.Count - 1

                ' Skips any join touching a visited file other than fromFile, so the search cannot loop back.
                If Not tickList(excludeIndex).Equals(fromFile, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                    (joinClause.LeftFileName.Equals(tickList(excludeIndex), StringComparison.CurrentCultureIgnoreCase) OrElse _
                    joinClause.RightFileName.Equals(tickList(excludeIndex), StringComparison.CurrentCultureIgnoreCase)) Then
                    include = True
                End If
            Next

            If Not include Then
                ' Orients the join so rightFile is the side equal to fromFile; for a join A to B,
                ' fromFile B gives right B and left A, while fromFile A gives right A and left B.
                ' A join touching neither side fails the check below and is ignored.
                If joinClause.RightFileName.Equals(fromFile, StringComparison.CurrentCultureIgnoreCase) Then
                    rightFile = joinClause.RightFileName
                    leftFile = joinClause.LeftFileName
                Else
                    rightFile = joinClause.LeftFileName
                    leftFile = joinClause.RightFileName
                End If

                If rightFile.Equals(fromFile, StringComparison.CurrentCultureIgnoreCase) Then
                    ' Direct hit: the join links fromFile to toFile, so the join and both its
                    ' files are added to the query.
                    If leftFile.Equals(toFile, StringComparison.CurrentCultureIgnoreCase) Then
                        'if left side of join = table we're searching for
                        ' include from file, and join.
                        IncludeJoin(joinClause, queryInfo)
                        IncludeFromFile(joinClause.LeftFileName, queryInfo)
                        IncludeFromFile(joinClause.RightFileName, queryInfo)
                        result = True
                    ElseIf Not leftFile.Equals(fromFile, StringComparison.CurrentCultureIgnoreCase) Then
                        tickList.Add(fromFile)
                        If IsPath(leftFile, toFile, viewInfo, queryInfo, tickList) Then
                            IncludeJoin(joinClause, queryInfo)
                            IncludeFromFile(joinClause.LeftFileName, queryInfo)
                            IncludeFromFile(joinClause.RightFileName, queryInfo)
                            result = True
                        End If
                    End If
                End If
            End If
        Next
        ' The loop continues after a success, so the joins from every path found are added, not
        ' just the first.
        Return result
    End Function

    Private Sub IncludeFromFile(ByVal fileName As String, _
    ByVal queryInfo As IQueryInformation)
        ' Copies the first template from entry whose File equals the name, unless the query
        ' already contains it; nothing is added when no entry matches.
        Dim fromClauses As IList(Of IFromClauseInformation) = _viewFormatter.GetFromClause
        For Each fromClauseItem As IFromClauseInformation In fromClauses
            If fromClauseItem.File = fileName Then
                If queryInfo.FromClause.Contains(fromClauseItem) Then
                    Exit For
                Else
                    queryInfo.FromClause.Add(fromClauseItem)
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Shared Sub IncludeJoin(ByVal join As IJoinClauseInformation, ByVal queryinfo As IQueryInformation)
        ' Prevents the same join from being added twice when several paths share it; the check
        ' relies on the join type's equality.
        If Not queryinfo.JoinClause.Contains(join) Then
            queryinfo.JoinClause.Add(join)
        End If
    End Sub


End Class
