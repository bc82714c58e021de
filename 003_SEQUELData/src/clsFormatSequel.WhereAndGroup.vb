' Formats the WHERE/HAVING and GROUP BY clauses of a parsed statement into the current clause
' entry, clauseArr(curClause), and builds its summary arrays. fmtWhereHaving writes the keyword
' and then starts fmtWhereHavingR on the search_condition node. fmtWhereHavingR walks the tree
' recursively: it writes tokens through addNodes and brackets them into groups with addGroup and
' GroupEnd. fmtWhereHaving then stores the joined text and, outside *SEQUEL syntax, calls
' extractJoinsFromWhere, which overwrites entries from index 1 onward with tab-separated join
' rows. fmtGroup does the same job for each grouping column. All of them share parser,
' tmpBufferPos, curErrorOffset and the group counters of the current clause.
#If TargetDbType = "DB2" Then
Imports IBM.Data.DB2.iSeries
#End If
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images
Imports System.Web.HttpUtility
Imports System.Runtime.InteropServices
Partial Friend Class clsFormatSequel
    Implements IFormatSql
    ''' <summary>
    ''' Formats a WHERE clause, or a HAVING clause when cl equals "HAVING" ignoring case.
    ''' clauseArray(0) ends up holding the formatted condition text, and clauseArray(1) holds either
    ''' a copy of that text or the first join row.
    ''' </summary>
    Private Function fmtWhereHaving(ByRef cl As String) As Object
        ' Runtime errors are skipped, so a failed step leaves partial output instead of ending the
        ' call.
        On Error Resume Next
        Dim flWhere As String
        Dim curnode As Integer, tmpstr As String, i As Short, max As Integer, clLen As Short
        If StrComp(cl, "HAVING", CompareMethod.Text) = 0 Then
            flWhere = addTabs(ind) & addClauseTabs("HAVING")
            clLen = Len("HAVING")
        Else
            flWhere = addTabs(ind) & addClauseTabs("WHERE")
            clLen = Len("WHERE")
        End If
        addToElArr(flWhere, False, False, True)
        ' Adds only the indentation and padding around the keyword. The keyword length and one
        ' more character are subtracted from the header length.
        curErrorOffset += Len(flWhere) - clLen - 1
        curnode = parser.Find(".search_condition", 2)
        ' Init=True resets the static group number in fmtWhereHavingR before the top-level call.
        ' Nested calls leave it running.
        tmpstr = fmtWhereHavingR(curnode, True)
        addNodes(-1, 0)
        ' Both arrays are cut back to one slot so that entries from an earlier pass cannot
        ' survive.
        ReDim clauseArr(curClause).clauseArray(0)
        ReDim clauseArr(curClause).remarksArray(0)
        max = safeUbound(clauseArr(curClause).ElemArr)
        flWhere = ""
        ' Element 0 and the last element are left out of the join. With an upper bound of 5,
        ' elements 1 to 4 are concatenated.
        For i = 1 To max - 1
            flWhere = flWhere & clauseArr(curClause).ElemArr(i)
        Next
        clauseArr(curClause).clauseArray(0) = flWhere
        ' Index 1 starts as a copy of the full text. extractJoinsFromWhere overwrites it only when
        ' it records at least one join row.
        ReDim Preserve clauseArr(curClause).clauseArray(1)
        clauseArr(curClause).clauseArray(1) = clauseArr(curClause).clauseArray(0)
        If Syntax <> "*SEQUEL" Then
            extractJoinsFromWhere()
        End If
        saveClauseErrors()
    End Function
    ''' <summary>
    ''' Collects leading comparisons whose two sides are both field references, scanning the ANDed
    ''' factors of a single-term search condition. It writes each one as a row from clauseArray(1)
    ''' onward, then appends the text of every later sibling as its own entry.
    ''' </summary>
    Private Function extractJoinsFromWhere()
        Dim fldnum As Short
        Dim beginct As Integer
        Dim exitfor As Boolean
        Dim k As Integer, j As Integer
        Dim l As Integer
        Dim RangeStart As Integer = parser.Find(".search_condition", 2)
        If RangeStart = 0 Then
            Exit Function
        End If
        ' A condition with more than one child at the top (terms joined by OR) is skipped
        ' entirely.
        If parser.GetNumChildren(RangeStart) <= 1 Then
            RangeStart = parser.GetChild(RangeStart, 0)
            If RangeStart <> 0 AndAlso parser.GetLabel(RangeStart) = "boolean_term" Then
                j = RangeStart
                RangeStart = parser.GetChild(RangeStart, 0)
                ' Walks the factors and factor operators of the term in order. Operator nodes fall
                ' through without recording anything.
                Do While RangeStart > 0
                    ' Right, Left and exp are created fresh on each pass, so a side found in one
                    ' factor is never counted for the next.
                    Dim Right(2) As String
                    Dim Left(2) As String
                    Dim Opr As String
                    Dim exp As Short = 0
                    Select Case parser.GetLabel(RangeStart)
                        Case "boolean_factor"
                            k = parser.GetChild(RangeStart, 0)
                            If parser.GetLabel(k) = "predicate" Then
                                k = parser.GetChild(k, 0)
                                If parser.GetLabel(k) = "comp_predicate" Then
                                    l = parser.GetChild(k, 0)
                                    Do While l > 0
                                        Select Case parser.GetLabel(l)
                                            Case "scalar_exp"
                                                exp += 1
                                                ' A comparison side that is not a field reference
                                                ' ends the whole scan, not just this predicate.
                                                ' Predicates other than comparisons end it too,
                                                ' and so does a subquery side.
                                                If Not isExpFieldRef(l, Left(exp), Right(exp)) Then
                                                    exitfor = True
                                                End If
                                            Case "comp_op"
                                                Opr = parser.GetValue(l)
                                        End Select
                                        If exitfor Then
                                            Exit Do
                                        Else
                                            l = parser.GetNextSibling(l)
                                        End If
                                    Loop
                                    ' Fewer than two scalar sides, as happens when the right side
                                    ' is a subquery, also stops the scan.
                                    If exitfor Or exp < 2 Then
                                        Exit Do
                                    End If
                                Else
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Case "boolean_factor_op"
                    End Select
                    ' The second output of isExpFieldRef, which fmtGroup treats as the column
                    ' name, must be non-empty on both sides.
                    If UpgradeSupport.lenb(Right(1)) > 0 And UpgradeSupport.lenb(Right(2)) > 0 Then
                        fldnum += 1
                        ReDim Preserve clauseArr(curClause).clauseArray(fldnum)
                        ' Row layout: left qualifier, left column, operator, right qualifier,
                        ' right column and the full factor text, separated by tabs.
                        clauseArr(curClause).clauseArray(fldnum) = Left(1) & vbTab & Right(1) & vbTab & Opr & vbTab & Left(2) & vbTab & Right(2) & vbTab & parser.GetValue(RangeStart)
                        ' Remembers the last factor that was recorded, so the tail copy starts
                        ' after it.
                        beginct = RangeStart
                    End If
                    RangeStart = parser.GetNextSibling(RangeStart)
                Loop
                RangeStart = beginct
                ' When nothing was recorded, beginct is still 0 and no tail entries are added.
                If RangeStart > 0 Then
                    k = parser.GetNextSibling(RangeStart)
                    ' Steps past an operator that directly follows the last join, so the operator
                    ' is not copied as an entry.
                    Select Case parser.GetLabel(k)
                        Case "boolean_term_op", "boolean_factor_op"
                            RangeStart = k
                    End Select
                End If
                ' Each remaining sibling is appended, operators included. For example, in A.X =
                ' B.Y AND B.Z = 5 the tail is the single entry "B.Z = 5".
                Do Until RangeStart <= 0
                    RangeStart = parser.GetNextSibling(RangeStart)
                    If RangeStart > 0 Then
                        fldnum += 1
                        ReDim Preserve clauseArr(curClause).clauseArray(fldnum)
                        clauseArr(curClause).clauseArray(fldnum) = parser.GetValue(RangeStart)
                    End If
                Loop
            End If
        End If
    End Function
    ''' <summary>
    ''' Recursive formatter for condition nodes. It writes tokens and records, in GroupEnd, the last
    ''' ElemArr index that belongs to each group.
    ''' </summary>
    Private Function fmtWhereHavingR(ByRef curnode As Integer, Optional ByRef Init As Boolean = False) As Object
        Dim bInsert As Boolean
        On Error Resume Next
        ' Static, so the current group number carries across recursive calls until a call with
        ' Init resets it.
        Static bcurGroup As Short
        If Init Then
            bcurGroup = 0
        End If
        Dim tmpstr As String
        Dim predGroup As Short
        Dim k As Integer, l As Integer, m As Integer
        Select Case parser.GetLabel(curnode)
            Case "search_condition"
                k = parser.GetChild(curnode, 0)
                ' For search_condition nodes with an index above 3, one group is opened before the
                ' first term only and closed after the last term.
                If curnode > 3 Then
                    bInsert = True
                End If
                Do While k > 0
                    ' The OR operator is written before the term that follows it.
                    If parser.GetLabel(k) = "boolean_term_op" Then
                        addNodes(k, 0)
                        k = parser.GetNextSibling(k)
                    End If
                    If bInsert Then
                        addGroup()
                        bcurGroup = clauseArr(curClause).GroupCnt
                        predGroup = bcurGroup
                    End If
                    tmpstr = fmtWhereHavingR(k)
                    k = parser.GetNextSibling(k)
                    If curnode > 3 And k = 0 Then
                        clauseArr(curClause).GroupEnd(predGroup) = UBound(clauseArr(curClause).ElemArr)
                    End If
                    bInsert = False
                Loop
            Case "boolean_term"
                k = parser.GetChild(curnode, 0)
                Do While k > 0
                    ' Each AND operator opens a new group that covers the operator and the factor
                    ' after it. The first factor extends whichever group bcurGroup already holds.
                    If parser.GetLabel(k) = "boolean_factor_op" Then
                        bcurGroup = addGroup()
                        addNodes(k, 0)
                        k = parser.GetNextSibling(k)
                    End If
                    tmpstr = fmtWhereHavingR(k)
                    ' Moves the group end forward after every factor, so the group finishes at the
                    ' last element written.
                    clauseArr(curClause).GroupEnd(bcurGroup) = UBound(clauseArr(curClause).ElemArr)
                    k = parser.GetNextSibling(k)
                Loop
            Case "boolean_factor"
                ' With more than one child, the first child is passed over and only the second is
                ' formatted.
                If parser.GetNumChildren(curnode) > 1 Then
                    k = parser.GetChild(curnode, 1)
                Else
                    k = parser.GetChild(curnode, 0)
                End If
                tmpstr = fmtWhereHavingR(k)
            Case "predicate"
                k = parser.GetChild(curnode, 0)
                ' Every predicate gets its own group, and the group is closed at the end of the
                ' predicate.
                addGroup()
                predGroup = clauseArr(curClause).GroupCnt
                Select Case parser.GetLabel(k)
                    Case "between_predicate"
                        m = parser.GetChild(k, 0)
                        addNodes(m, 0)
                        m = parser.GetNextSibling(m)
                        tmpstr = parser.GetLabel(m)
                        ' An optional NOT tag is skipped, so the next nodes are the bounds.
                        If StrComp(tmpstr, "not_tag", CompareMethod.Text) = 0 Then
                            m = parser.GetNextSibling(m)
                        End If
                        ' The bounds part of a BETWEEN gets a nested group inside the predicate
                        ' group.
                        addGroup()
                        addNodes(m, 0)
                        m = parser.GetNextSibling(m)
                        addNodes(m, 0)
                        clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr)
                    Case "quantified_comp_predicate"
                        addNodes(parser.GetChild(k, 0), 0)
                        addNodes(parser.GetChild(k, 1), 0)
                        addNodes(parser.GetChild(k, 2), 0)
                        ' The fourth child is the subquery. Its text is formatted by parseSubQuery
                        ' and written as one element.
                        l = parser.GetChild(k, 3)
                        addNodes(-1, l)
                        tmpstr = parser.GetValue(l)
                        ' A following sibling labelled "Error" keeps the subquery text as it is,
                        ' unformatted.
                        If parser.GetLabel(parser.GetNextSibling(l)) <> "Error" Then
                            tmpstr = parseSubQuery(tmpstr)
                        End If
                        addToElArr(tmpstr, False, False, False)
                        ' Moves the buffer position to the end of the subquery's source span.
                        tmpBufferPos = parser.GetValuePos(l) + parser.GetValueSize(l)
                    Case "comp_predicate"
                        addNodes(parser.GetChild(k, 0), 0)
                        addNodes(parser.GetChild(k, 1), 0)
                        l = parser.GetChild(k, 2)
                        ' A subquery on the right of a comparison gets the same treatment as a
                        ' quantified comparison. A plain operand is written as a node.
                        If StrComp(parser.GetLabel(l), "subselect", CompareMethod.Text) = 0 Then
                            addNodes(-1, l)
                            tmpstr = parser.GetValue(l)
                            If parser.GetLabel(parser.GetNextSibling(l)) <> "Error" Then
                                tmpstr = parseSubQuery(tmpstr)
                            End If
                            addToElArr(tmpstr, False, False, False)
                            tmpBufferPos = parser.GetValuePos(l) + parser.GetValueSize(l)
                        Else
                            addNodes(l, 0)
                        End If
                    Case "in_predicate"
                        l = parser.GetChild(k, 0)
                        addNodes(l, 0)
                        l = parser.GetNextSibling(l)
                        tmpstr = parser.GetLabel(l)
                        If StrComp(tmpstr, "not_tag", CompareMethod.Text) = 0 Then
                            l = parser.GetNextSibling(l)
                        End If
                        tmpstr = parser.GetValue(l)
                        tmpstr = Mid(tmpstr, 2, Len(tmpstr) - 2)
                        m = parser.GetChild(l, 0)
                        ' An IN list whose first child is a subselect is formatted as a subquery.
                        ' Otherwise the whole list node is written.
                        If parser.GetLabel(m) = "subselect" Then
                            addNodes(-1, m)
                            tmpstr = parser.GetValue(m)
                            If parser.GetLabel(parser.GetNextSibling(m)) <> "Error" Then
                                tmpstr = parseSubQuery(tmpstr)
                            End If
                            addToElArr(tmpstr, False, False, False)
                            tmpBufferPos = parser.GetValuePos(m) + parser.GetValueSize(m)
                        Else
                            addNodes(l, 0)
                        End If
                    Case "like_predicate"
                        m = parser.GetChild(k, 0)
                        addNodes(m, 0)
                        m = parser.GetNextSibling(m)
                        tmpstr = parser.GetLabel(m)
                        If StrComp(tmpstr, "not_tag", CompareMethod.Text) = 0 Then
                            m = parser.GetNextSibling(m)
                        End If
                        addNodes(m, 0)
                    Case "contains_predicate"
                        m = parser.GetChild(k, 0)
                        addNodes(m, 0)
                        m = parser.GetNextSibling(m)
                        If parser.GetLabel(m) = "subselect" Then
                            ' The element text comes from the subselect's first child, but the
                            ' buffer position is moved to the end of the subselect itself.
                            l = parser.GetChild(m, 0)
                            addNodes(-1, l)
                            tmpstr = parser.GetValue(l)
                            If parser.GetLabel(parser.GetNextSibling(l)) <> "Error" Then
                                tmpstr = parseSubQuery(tmpstr)
                            End If
                            addToElArr(tmpstr, False, False, False)
                            tmpBufferPos = parser.GetValuePos(m) + parser.GetValueSize(m)
                        Else
                            addNodes(m, 0)
                        End If
                    Case "null_predicate"
                        m = parser.GetChild(k, 0)
                        addNodes(m, 0)
                        m = parser.GetNextSibling(m)
                        tmpstr = parser.GetLabel(m)
                        If StrComp(tmpstr, "not_tag", CompareMethod.Text) = 0 Then
                            m = parser.GetNextSibling(m)
                        End If
                    Case "exists_predicate"
                        ' The first child is the subquery that EXISTS tests.
                        m = parser.GetChild(k, 0)
                        addNodes(-1, m)
                        tmpstr = parser.GetValue(m)
                        If parser.GetLabel(parser.GetNextSibling(m)) <> "Error" Then
                            tmpstr = parseSubQuery(tmpstr)
                        End If
                        addToElArr(tmpstr, False, False, False)
                        tmpBufferPos = parser.GetValuePos(m) + parser.GetValueSize(m)
                End Select
                ' Closes the predicate group at the current end of ElemArr.
                clauseArr(curClause).GroupEnd(predGroup) = UBound(clauseArr(curClause).ElemArr)
        End Select
    End Function
    ''' <summary>
    ''' Formats GROUP BY. Each grouping column becomes one group in ElemArr and one entry in
    ''' clauseArray, with its remarks at the same index of remarksArray starting at 1.
    ''' </summary>
    Private Function fmtGroup() As Object
        On Error Resume Next
        Dim clnum As Integer
        Dim grpstr As String
        Dim l As Integer, m As Integer
        Dim i As Short
        Dim bFirst As Boolean
        Dim tmpTableName As String, tmpColName As String
        Dim fldindex As Short
        grpstr = addTabs(ind) & addClauseTabs("GROUP BY")
        addToElArr(grpstr, False, False, True)
        ' If the header were 12 characters long, the offset would grow by 12 - 8 - 1 = 3.
        curErrorOffset += Len(grpstr) - Len("GROUP BY") - 1
        ' Visits the grouping column references one at a time with FindNext until it returns 0.
        fldindex = parser.StartSearch(".grouping_column_ref", 3)
        l = parser.FindNext(fldindex)
        bFirst = True
        Do While l > 0
            tmpTableName = ""
            tmpColName = ""
            addGroup()
            m = parser.GetChild(l, 0)
            clnum = parser.GetChild(m, 0)
            addNodes(clnum, 0)
            ' A second child is written after the first, and clnum ends up as the last node
            ' written.
            If parser.GetNumChildren(m) > 1 Then
                clnum = parser.GetChild(m, 1)
                addNodes(clnum, 0)
            End If
            clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr)
            bFirst = False
            ' i is raised before each entry, so index 0 of both arrays is never filled here.
            i += 1
            ReDim Preserve clauseArr(curClause).clauseArray(i)
            ReDim Preserve clauseArr(curClause).remarksArray(i)
            ' In *SEQUEL syntax, one child counts as the column alone and two children as table
            ' then column, with no check that they are field references.
            If Syntax = "*SEQUEL" Then
                If parser.GetNumChildren(m) = 1 Then
                    tmpTableName = ""
                    tmpColName = parser.GetValue(parser.GetChild(m, 0))
                Else
                    tmpTableName = parser.GetValue(parser.GetChild(m, 0))
                    tmpColName = parser.GetValue(parser.GetChild(m, 1))
                End If
                clauseArr(curClause).clauseArray(i) = tmpTableName & vbTab & tmpColName
                ' Remarks are the two getComments results for clnum, joined by vbCr.
                clauseArr(curClause).remarksArray(i) = getComments(clnum, True, 0, 0) & vbCr & getComments(clnum, False, 0, 0)
            Else
                If isExpFieldRef(m, tmpTableName, tmpColName) Then
                    clauseArr(curClause).clauseArray(i) = tmpTableName & vbTab & tmpColName
                    clauseArr(curClause).remarksArray(i) = getComments(clnum, True, 0, 0) & vbCr & getComments(clnum, False, 0, 0)
                Else
                    ' A grouping expression that is not a field reference is stored as the raw
                    ' text of clnum.
                    clauseArr(curClause).clauseArray(i) = parser.GetValue(clnum)
                    clauseArr(curClause).remarksArray(i) = getComments(clnum, True, 0, 0) & vbCr & getComments(clnum, False, 0, 0)
                End If
            End If
            l = parser.FindNext(fldindex)
        Loop
        addNodes(-1, 0)
        saveClauseErrors()
    End Function
End Class
