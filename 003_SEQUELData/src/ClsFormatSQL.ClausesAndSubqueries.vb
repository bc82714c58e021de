Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports SEQUEL.Common.Utilities

Partial Friend Class ClsFormatSQL
    Implements IFormatSql


#Region " Format SQL Declarations "

    Dim tmpBufferPos As Integer
    Dim mvarRTB As System.Windows.Forms.RichTextBox        'copy of local variable 
    ''' <summary>
    ''' One formatter per nested subquery, indexed by the number carried in its SOH token.
    ''' </summary>
    Dim subQueryFmt() As ClsFormatSQL                       'for nested sub queries
    Dim subQueryCnt As Short
    Dim UnionQuery As Boolean

    Private aj As Short

#End Region

#Region " Formatting Routines for Where, Having Clauses "

    ' fmtWhereHavingR recursively parses and formats Where and having clauses
    Private Function fmtWhereHavingR(ByRef curnode As Integer, Optional ByRef Init As Boolean = False) As Object

        Dim I, K, M, J As Integer
        Dim s As String
        Dim curGroup As Short
        Dim wrk As String
        Dim bDummy As Boolean

        'Ignore failures of parser.getchild (i.e. no children). 
        'Otherwise a program error will occur
        On Error Resume Next
        ' Only the outermost call resets aj; recursive calls pass 0, so aj carries the current
        ' group index down and back up.
        If Init Then aj = 0

        'this routine is recursively called to parse and output 
        'lists of expressions separated by conjunction or disjunction
        Select Case parser.GetLabel(curnode)
            Case "search_condition"
                'expression followed by a list of expressions separated by conjunctions
                K = parser.GetChild(curnode)
                ' Above node id 3 the first term opens a framing group, and the last term closes
                ' it so that it spans the whole condition. At lower ids no extra group is opened.
                If curnode > 3 Then
                    bDummy = True
                    'show the expression in a 'do not delete' framed group
                End If
                Do While K > 0
                    ' A disjunction connector goes into the current group before the term it
                    ' precedes and is then stepped over.
                    If parser.GetLabel(K) = "boolean_term_op" Then
                        J = 0
                        addNodes(K, J)
                        K = parser.GetNextSibling(K)
                    End If
                    If bDummy Then
                        addGroup()
                        aj = clauseArr(curClause).GroupCnt
                        curGroup = aj
                    End If
                    s = fmtWhereHavingR(K, 0)
                    K = parser.GetNextSibling(K)
                    ' K = 0 here means the term just formatted was the last one.
                    If curnode > 3 And K = 0 Then
                        'assign the end node to the Group End array
                        clauseArr(curClause).GroupEnd(curGroup) = UBound(clauseArr(curClause).ElemArr)
                    End If
                    ' Reset after the first pass so only one framing group is opened per
                    ' condition.
                    bDummy = False
                Loop
                Exit Function

            Case "boolean_term"
                'expression followed by a list of expressions separated by AND connector
                K = parser.GetChild(curnode)
                Do While K > 0
                    'add a group and start Nodes here if a connector ('and') is
                    If parser.GetLabel(K) = "boolean_factor_op" Then
                        ' Each conjunction opens a new group. GroupEnd(aj) is moved forward after
                        ' every operand, so the group ends at the last element added.
                        aj = addGroup()
                        J = 0
                        addNodes(K, J)
                        K = parser.GetNextSibling(K)
                    End If
                    s = fmtWhereHavingR(K, 0)
                    'assign the end node to the Group End array
                    clauseArr(curClause).GroupEnd(aj) = UBound(clauseArr(curClause).ElemArr)
                    K = parser.GetNextSibling(K)
                Loop
                Exit Function

            Case "boolean_factor"
                ' With more than one child, the child at index 1 is formatted and the first child
                ' adds nothing to the output.
                If parser.GetNumChildren(curnode) > 1 Then
                    K = parser.GetChild(curnode, 1)
                Else
                    K = parser.GetChild(curnode)
                End If
                'evaluate the "boolean_primary" child node
                s = fmtWhereHavingR(K, 0)
                Exit Function

            Case "predicate"
                K = parser.GetChild(curnode)
                'start a new Group
                addGroup()
                ' The predicate's group index is kept here because nested calls and the between
                ' bounds add more groups. It is used again at the end of the predicate.
                curGroup = clauseArr(curClause).GroupCnt
                Select Case parser.GetLabel(K)
                    Case "between_predicate"
                        M = parser.GetChild(K)
                        J = 0
                        addNodes(M, J)
                        M = parser.GetNextSibling(M)
                        s = parser.GetLabel(M)
                        ' A not_tag node is stepped over, so M lands on the lower bound.
                        If StrComp(s, "not_tag", CompareMethod.Text) = 0 Then M = parser.GetNextSibling(M)
                        ' The bounds get a group of their own, closed on the next line that
                        ' assigns GroupEnd.
                        addGroup()
                        addNodes(M)
                        M = parser.GetNextSibling(M)
                        addNodes(M)
                        clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr)

                    Case "quantified_comp_predicate"
                        addNodes(parser.GetChild(K))
                        addNodes(parser.GetChild(K, 1))
                        addNodes(parser.GetChild(K, 2))
                        I = parser.GetChild(K, 3)
                        addNodes(-1, I)
                        'subselect;
                        wrk = parser.GetValue(I)
                        ' When the subselect is followed by an Error node its raw text is kept;
                        ' otherwise it is formatted and replaced by its SOH token.
                        If Not parser.GetLabel(parser.GetNextSibling(I)) = "Error" Then wrk = parseSubQuery(wrk)
                        addToElArr(wrk, False, False, False)
                        ' Source offset just past the subselect, e.g. position 40 and size 25 give
                        ' 65.
                        tmpBufferPos = parser.GetValuePos(I) + parser.GetValueSize(I)

                    Case "comp_predicate"
                        addNodes(parser.GetChild(K))
                        addNodes(parser.GetChild(K, 1))
                        I = parser.GetChild(K, 2)
                        If StrComp(parser.GetLabel(I), "subselect", CompareMethod.Text) = 0 Then
                            addNodes(-1, I)
                            'subselect are non-empty terminals
                            wrk = parser.GetValue(I)
                            If Not parser.GetLabel(parser.GetNextSibling(I)) = "Error" Then wrk = parseSubQuery(wrk)
                            addToElArr(wrk, False, False, False)
                            tmpBufferPos = parser.GetValuePos(I) + parser.GetValueSize(I)
                        Else
                            addNodes(I)
                            'add node
                        End If

                    Case "in_predicate"
                        M = parser.GetChild(K)
                        addNodes(M)
                        M = parser.GetNextSibling(M)
                        s = parser.GetLabel(M)
                        If StrComp(s, "not_tag", CompareMethod.Text) = 0 Then
                            M = parser.GetNextSibling(M)
                        End If
                        wrk = parser.GetValue(M)
                        ' Drops the first and last characters, e.g. "(1,2)" becomes "1,2".
                        wrk = Mid$(wrk, 2, Len(wrk) - 2)
                        'remove brackets
                        I = parser.GetChild(M)
                        If parser.GetLabel(I) = "subselect" Then
                            addNodes(-1, I)
                            'subselect are non-empty terminals
                            wrk = parser.GetValue(I)
                            If Not parser.GetLabel(parser.GetNextSibling(I)) = "Error" Then wrk = parseSubQuery(wrk)
                            addToElArr(wrk, False, False, False)
                            tmpBufferPos = parser.GetValuePos(I) + parser.GetValueSize(I)
                        Else
                            addNodes(M)
                        End If

                    Case "like_predicate"
                        M = parser.GetChild(K)
                        addNodes(M)
                        M = parser.GetNextSibling(M)
                        s = parser.GetLabel(M)
                        If StrComp(s, "not_tag", CompareMethod.Text) = 0 Then
                            M = parser.GetNextSibling(M)
                        End If
                        addNodes(M)


                    Case "contains_predicate"
                        M = parser.GetChild(K)
                        addNodes(M)
                        M = parser.GetNextSibling(M)
                        If parser.GetLabel(M) = "subselect" Then
                            'a subselect argument
                            I = parser.GetChild(M)
                            I = parser.GetChild(M)
                            addNodes(-1, I)
                            wrk = parser.GetValue(I)
                            If Not parser.GetLabel(parser.GetNextSibling(I)) = "Error" Then wrk = parseSubQuery(wrk)
                            addToElArr(wrk, False, False, False)
                            tmpBufferPos = parser.GetValuePos(M) + parser.GetValueSize(M)
                        Else
                            addNodes(M)
                            'a simple operand
                        End If

                    Case "null_predicate"
                        M = parser.GetChild(K)
                        addNodes(M)
                        M = parser.GetNextSibling(M)
                        s = parser.GetLabel(M)
                        If StrComp(s, "not_tag", CompareMethod.Text) = 0 Then M = parser.GetNextSibling(M)

                    Case "exists_predicate"
                        M = parser.GetChild(K)
                        addNodes(-1, M)
                        wrk = parser.GetValue(M)
                        'If an error in query, an exists with no subselect, 
                        'skip to the next child node
                        If Not parser.GetLabel(parser.GetNextSibling(M)) = "Error" Then
                            wrk = parseSubQuery(wrk)
                        Else
                        End If
                        addToElArr(wrk, False, False, False)
                        tmpBufferPos = parser.GetValuePos(M) + parser.GetValueSize(M)
                End Select
                ' Closes the predicate's group at the last element added, whatever groups were
                ' opened inside it.
                clauseArr(curClause).GroupEnd(curGroup) = UBound(clauseArr(curClause).ElemArr)

        End Select
    End Function

#End Region

    Private Function fmtGroup() As Object
        Dim I As Short
        Dim M, K, Cnt As Integer
        Dim Grp As Short
        Dim ColName, TableName As String
        Dim outStr As String
        Dim Chk_ As Boolean

        ' Any failing call is skipped and the loop carries on with what it has.
        On Error Resume Next

        ' Group By is output
        outStr = addTabs(ind)
        'add tabs 
        outStr = outStr & addClauseTabs("GROUP BY")
        addToElArr(outStr, 0, 0, True)
        'group by does not have subclauses
        'margin width
        curErrorOffset = curErrorOffset + Len(outStr) - Len("GROUP BY") - 1
        Grp = parser.StartSearch(".grouping_column_ref", 3)
        K = parser.FindNext(Grp)
        Chk_ = True
        'Keep Comments of First Node Only

        Do While K > 0
            TableName = ""
            ColName = ""
            'add row for the grouping column references
            addGroup()
            M = parser.GetChild(K)
            Cnt = M
            addNodes(Cnt)
            'add the node child
            clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr)
            Chk_ = False
            I = I + 1
            ReDim Preserve clauseArr(curClause).clauseArray(I)
            ReDim Preserve clauseArr(curClause).remarksArray(I)
            If isExpFieldRef(M, TableName, ColName) Then
                ' A column reference is stored as "table<TAB>column"; any other expression is
                ' stored as its source text. Remarks are leading comments, CR, then trailing
                ' comments.
                clauseArr(curClause).clauseArray(I) = TableName & vbTab & ColName
                clauseArr(curClause).remarksArray(I) = getComments(Cnt, True) & vbCr & getComments(Cnt, False)
            Else
                clauseArr(curClause).clauseArray(I) = parser.GetValue(Cnt)
                clauseArr(curClause).remarksArray(I) = getComments(Cnt, True) & vbCr & getComments(Cnt, False)
            End If
            K = parser.FindNext(Grp)
        Loop

        'add a element array node for an end node of statement
        addNodes(-1)
        Call saveClauseErrors()

    End Function

    Private Function fmtOrder() As Object
        Dim I As Short
        Dim M, K, Cnt As Integer
        Dim Grp As Short
        Dim curGroup As Short
        Dim ColName, Col2, Col3 As String
        Dim s, expression, q As String
        Dim wrkstr, expRemarks, qRemarks As String
        Dim outStr As String
        Dim chk_, chk_ui, isExpt As Boolean
        Dim p As Object

        On Error Resume Next

        'Order by is output

        'on a union query, ident the ordery by clause with the left expression of the union
        If UnionQuery Then
            outStr = addClauseTabs("ORDER BY") 'add tabs
        Else
            outStr = addTabs(ind) & addClauseTabs("ORDER BY") 'add tabs
        End If
        addToElArr(outStr, 0, 0, True)
        'order by does not have subclauses
        'margin width
        curErrorOffset = curErrorOffset + Len(outStr) - Len("ORDER BY") - 1
        Grp = parser.StartSearch(".sort_spec", 3)
        K = parser.FindNext(Grp)
        chk_ = True
        Do While K > 0
            ColName = ""
            expression = ""
            q = ""
            Col2 = ""
            Col3 = ""
            wrkstr = ""
            expRemarks = ""
            qRemarks = ""

            curGroup = addGroup()
            M = parser.GetChild(K)
            Cnt = parser.GetChild(M)
            'order by expression
            ColName = parser.GetValue(Cnt)
            If parser.GetLabel(Cnt) = "column_ref" Then
                'Break down to table reference and column name if applicable.
                p = Split(ColName, ".")
                ' A two-part name puts the integer part in Col2 and the other part in ColName:
                ' "EMP.3" gives Col2 "3" and ColName "EMP", while "EMP.NAME" gives Col2 "EMP" and
                ' ColName "NAME".
                If UBound(p) = 1 Then
                    'If 2 elements are returned then determine which is the integer and which should be field name.
                    chk_ui = IsInteger(p(1))

                    If chk_ui = True Then
                        'The second is the integer
                        'Then the first is the fieldname.
                        Col2 = p(1)
                        ColName = p(0)
                    Else
                        'The first is the integer
                        'Then the second is the fieldname.
                        Col2 = p(0)
                        ColName = p(1)
                    End If
                Else
                    'IF UBound(p) = 0 then assume the return is a field not integer and 
                    'therefore should be assigned to the first choice in the array.
                    'this is the default if a table name is not sent.
                    Col2 = ""
                    ' With no dot, or with more than one dot, only the first part is kept as
                    ' ColName and Col2 is empty.
                    ColName = p(0)
                End If

            Else
                If parser.GetLabel(Cnt) = "scalar_exp" Then
                    validatescalar_exp(Cnt, expType.expunknown, "", "", isExpt)

                    ' If validatescalar_exp sets isExpt, the text is split into qualifier and name
                    ' the same way as a column reference.
                    If isExpt Then
                        p = Split(ColName, ".")
                        If UBound(p) = 1 Then
                            Col2 = p(0)
                            ColName = p(1)
                        Else

                            Col2 = ""
                            ColName = p(0)
                        End If
                    Else

                        ' Any other non-integer expression moves to Col3 and leaves ColName blank.
                        ' An integer stays in ColName.
                        chk_ui = IsInteger(ColName)
                        If chk_ui = False Then
                            Col3 = ColName
                            ColName = ""
                        End If
                    End If
                End If
            End If
            wrkstr = getComments(Cnt, True, 0, 0) & vbCr & getComments(Cnt, False, parser.GetNextSibling(M), 0)
            wrkstr = getComments(Cnt, True, 0, 0) & vbCr & getComments(Cnt, False, parser.GetNextSibling(M), 0)
            ' If the sort expression has a following sibling, it is added and wrkstr takes that
            ' node's comments instead.
            Cnt = parser.GetNextSibling(Cnt)
            If Cnt > 0 Then
                addNodes(Cnt)
                wrkstr = getComments(Cnt, True, 0, 0) & vbCr & getComments(Cnt, False, parser.GetNextSibling(M), 0)
            End If
            ' The second and third children of the sort_spec become the expression and q fields,
            ' each with its own comments.
            M = parser.GetNextSibling(M)
            If M > 0 Then
                s = parser.GetValue(M)
                expRemarks = getComments(M, True, 0, 0) & vbCr & getComments(M, False, parser.GetNextSibling(M), 0)
                expression = s
                addNodes(M)

                M = parser.GetNextSibling(M)
                If M > 0 Then
                    s = parser.GetValue(M)
                    qRemarks = getComments(M, True, 0, 0) & vbCr & getComments(M, False, 0, 0)
                    q = s
                    addNodes(M)
                End If
            End If
            'assign the end node to the Group End array
            clauseArr(curClause).GroupEnd(curGroup) = UBound(clauseArr(curClause).ElemArr)
            chk_ = False
            K = parser.FindNext(Grp)
            ' Entries start at index 1, as in fmtGroup.
            I = I + 1
            ReDim Preserve clauseArr(curClause).clauseArray(I)
            ReDim Preserve clauseArr(curClause).remarksArray(I)
            ' Layout is ColName, expression, q, Col2, Col3 separated by tabs. Remarks hold three
            ' tab-separated fields in the matching order.
            clauseArr(curClause).clauseArray(I) = ColName & vbTab & expression & vbTab & q & vbTab & Col2 & vbTab & Col3
            clauseArr(curClause).remarksArray(I) = wrkstr & vbTab & expRemarks & vbTab & qRemarks
        Loop 'end of DO WHILE K > 0

        'add a element array node for an end node of statement
        addNodes(-1)
        Call saveClauseErrors()

    End Function

    Private Function fmtFetch() As Object
        Dim I As Short
        Dim outStr As String
        If UnionQuery Then
            outStr = addClauseTabs("FETCH FIRST")
        Else
            outStr = addTabs(ind) & addClauseTabs("FETCH FIRST")
        End If
        addToElArr(outStr, 0, 0, True)
        'fetch first does not have subclauses
        'margin width
        curErrorOffset = curErrorOffset + Len(outStr) - Len("FETCH FIRST") - 1
        ' Only an empty entry at index 1 is created; this clause stores no column text or remarks.
        I = I + 1
        ReDim Preserve clauseArr(curClause).clauseArray(I)
        ReDim Preserve clauseArr(curClause).remarksArray(I)
        'add a element array node for an end node of statement
        addNodes(-1)
        Call saveClauseErrors()

    End Function

#Region " Sub Query Handling Routines "

    Private Function parseSubQuery(ByRef s As String) As String

        '--------------------------------------------------------------------------------
        'This recursive function is called when a sub-query is encountered during parsing. 
        'Creates a new parser object which makes the subquery the new 'input string'. It 
        'then calls the FormatSQL routine which parses and formats the subquery. It then 
        'returns a reference to the subquery. A reference (SOH + sub-query index) is made 
        'as a conecious decision so that it is easy to count the number of parenthesis 
        'levels that are created.
        '--------------------------------------------------------------------------------

        Dim retVal As String
        Dim dum As String

        'create a new ClsFormatSQL object, parse, and format the subselect
        'Only parse once. 
        ReDim Preserve subQueryFmt(subQueryCnt)
        subQueryFmt(subQueryCnt) = New ClsFormatSQL(Me.DataBase, Me.Syntax, mvarSequelConnection)
        ' The nested formatter is given a level one higher than this one's subquery count.
        dum = subQueryFmt(subQueryCnt).FormatSQL(s, mvarRTB, subQueryCnt + 1)
        ' The returned token is SOH followed by the subquery index, so the first subquery becomes
        ' ChrW(1) & "0" and the third ChrW(1) & "2"; the index always matches the slot in
        ' subQueryFmt that holds its formatter.
        retVal = ChrW(1) & CStr(subQueryCnt)
        ' prepend an SOH character and subquery count to make a pointer
        ' to the subquery a token to simplify subquery handling
        subQueryCnt = subQueryCnt + 1
        'increment the number of sub queries

        parseSubQuery = retVal

    End Function

#End Region

    ' Parses expression to determine its column references. Each column reference outside of
    ' sub-selects is returned as a tab delimited string: the flag "F", the offset of the
    ' column reference token from the start of the string, the length of the (full) column
    ' reference, the column reference itself, its table qualifier and its column name.
    Public Function ParseExpressionColumnRefs(ByRef strExp As String, Optional ByRef booleancheck As Boolean = False) As String() Implements IFormatSql.ParseExpressionColumnRefs
        '   input:  strExp - string containing the SQL expression
        '           booleancheck - a flag indicating whether expression is a boolean or not
        '--------------------------------------------------------------------------------------
        Dim Index As Integer
        Dim curNode As Integer
        Dim colRefID As Integer
        Dim numMsgs As Short
        Dim curMsg As Short
        Dim tbl, col, SourceText As String
        Dim found As Boolean

        Call InitializeParser()

        parser.SetInputString(strExp)

        'set the start symbol to a a search condition or select_sublist
        If booleancheck Then
            ' A boolean expression is parsed as a search condition, anything else as a select
            ' sublist.
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If

        'parse the expression
        parser.Parse()
        ' Entry 0 stays empty; results are stored from index 1.
        ReDim expMsg(0)

        'if there are any syntax errors then create an expMsg entry 
        'for the first error otherwise find the column references
        If parser.GetNumErrors() > 0 Then 'have syntax errors
            curNode = parser.GetErrorDetail(0, "NodeID")
            Call addErrMsg(curNode, "ERROR")
            ParseExpressionColumnRefs = CopyArray(expMsg)
            Exit Function
        End If

        'first search for all column references and then all the relations. 
        'For each column reference, find its associated relation. If it 
        'doesn't exist, create a relation entry

        colRefID = parser.StartSearch("*.column_ref")

        ' Set to non-zero only so the loop is entered; FindNext returns 0 when no references
        ' remain.
        Index = 1
        Do While Index > 0
            tbl = ""
            col = ""
            found = False

            'fields within functions XLATE will be ignored.  All other functions will look for parameters
            'that are fields and add them to the list.

            'find the next column reference
            Index = parser.FindNext(colRefID)
            If Index = 0 Then Exit Do
            SourceText = parser.GetValue(Index)

            ' An unqualified reference may not have these children; the exception is ignored, and
            ' tbl and col keep whatever was read before it, empty otherwise.
            Try
                tbl = parser.GetValue(parser.GetChild(Index, 0))
                col = parser.GetValue(parser.GetChild(Index, 1))
            Catch e As Exception
            End Try

            curNode = Index
            Dim functionInProgress As Boolean = False

            ' Walks up through the ancestors. A reference anywhere inside a subselect is skipped.
            Do While curNode > 1
                curNode = parser.GetParent(curNode)
                If StrComp(parser.GetLabel(curNode), "subselect", CompareMethod.Text) = 0 Then
                    found = True
                    Exit Do
                End If
                ' Only the innermost function_spec around the reference is examined.
                If Not functionInProgress Then
                    If StrComp(parser.GetLabel(curNode), "function_spec", CompareMethod.Text) = 0 Then
                        functionInProgress = True
                        If StrComp(parser.GetValue(parser.GetChild(curNode, 0)), "XLATE", CompareMethod.Text) = 0 Then 'XLATE
                            Dim xlateParChild As Integer = parser.GetChild(curNode, 2)
                            If xlateParChild > 0 Then
                                ' Inside XLATE, a reference whose node id is greater than the
                                ' call's child at index 2 is skipped.
                                If Index > xlateParChild Then
                                    found = True
                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                End If
            Loop

            'search if column reference was previously recorded. If not, add it
            If Not found Then
                For curMsg = 1 To UBound(expMsg)
                    If StrComp(SourceText, Split(expMsg(curMsg), vbTab)(3), CompareMethod.Text) = 0 Then
                        found = True
                        Exit For
                    End If
                Next
            End If

            If Not found Then
                numMsgs = numMsgs + 1
                ReDim Preserve expMsg(numMsgs)
                ' Example entry: "F<TAB>12<TAB>8<TAB>EMP.NAME<TAB>EMP<TAB>NAME" for EMP.NAME at
                ' offset 12.
                expMsg(numMsgs) = "F" & vbTab & parser.GetValuePos(Index) & vbTab & parser.GetValueSize(Index) & vbTab & SourceText & vbTab & tbl & vbTab & col
            End If
        Loop

        ParseExpressionColumnRefs = CopyArray(expMsg)

    End Function

End Class
