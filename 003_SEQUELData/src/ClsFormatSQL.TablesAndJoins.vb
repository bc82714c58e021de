' Walks nodes of the shared parser's tree to turn FROM table references, explicit JOIN ... ON
' conditions and WHERE or HAVING search conditions into tab-separated rows stored in clauseArr.
' parseTable_Ref recurses through table references and hands subselects and table functions to
' their own row builders. Every table gets a number from the shared fileCount counter. Qualified
' joins pass their ON condition to parse_search_conditions_for_join, which splits it into boolean
' factors and uses parse_boolean_factor to pull out each side and the operator.
' ParseJoinConditionSql runs the same split on a standalone condition string, and fmtWhereHaving
' formats a clause before extractJoinsFromWhere moves leading field-to-field comparisons out as
' join rows.
Imports SEQUEL.Common.Utilities
Imports SequelParserInterop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class ClsFormatSQL
    Implements IFormatSql
#Region "SELECT"

    ''' <summary>
    ''' Returns one tab-separated row per table element among refNode's children. Simple tables,
    ''' subselects and table functions each give a six-field row in which field 4 is the correlation
    ''' and field 5 the file number; joins recurse into their first table reference and append its
    ''' rows. tmpCor is also an output: a simple table leaves its correlation name there.
    ''' </summary>
    Private Overloads Function parseTable_Ref(ByRef refNode As Integer, _
      ByRef fCnt As Short, _
      Optional ByRef tmpCor As String = "") _
      As String()

        Dim retArray() As String
        Dim colCnt As Short
        Dim tmpCnt As Short

        Dim tRef As Integer
        Dim tmpArr() As String
        Dim tabValue As String
        Dim [lib] As String
        Dim table As String
        Dim mbr As String
        Dim i As Short
        Dim tmpElem() As String
        Dim fRow As Short
        Dim joinTyp As String
        Dim tabRef As Integer
        Dim tCnt As Short

        'The first child of a table ref is the table
        tabRef = parser.GetChild(refNode, 0)


        Do While tabRef > 0

            ' joinTyp is cleared for each element, so a join written without a type keyword stores
            ' an empty type in its join rows.
            joinTyp = ""
            Dim tmpNewCor As String = ""
            tabValue = parser.GetValue(tabRef)

            'Work through the children of a table element
            Select Case parser.GetLabel(tabRef)

                Case "nested_table_exp"
                    ReDim retArray(0)
                    retArray(0) = parseNested_Table_Exp(tabRef)

                Case "table_function"
                    ReDim retArray(0)
                    retArray(0) = parseTable_Function(tabRef)

                Case "simple_table_ref"
                    [lib] = ""
                    table = ""
                    mbr = ""
                    ' The first child is the name node; a value starting with *LIBL, in any case,
                    ' sets the library, and a two-part name below replaces it.
                    tRef = parser.GetChild(tabRef, 0)
                    If parser.GetValue(tRef).ToUpper.StartsWith("*LIBL") Then
                        [lib] = "*LIBL"
                    End If

                    ' The name node's first child is the first name part; a following sibling
                    ' means the name is library then table.
                    tRef = parser.GetChild(tRef, 0)
                    If parser.GetNextSibling(tRef) > 0 Then
                        'Lib and Table
                        [lib] = parser.GetValue(tRef)
                        table = parser.GetValue(parser.GetNextSibling(tRef))
                    Else
                        'Table only
                        table = parser.GetValue(tRef)
                    End If

                    ' Child 1, when present, is either a member name or the correlation clause
                    ' itself; after a member, tRef moves on to the next sibling, which is 0 when
                    ' no correlation follows.
                    tRef = parser.GetChild(tabRef, 1)
                    If tRef > 0 Then

                        If parser.GetLabel(tRef) = "showcase_member_name" Then
                            mbr = parser.GetValue(tRef)
                            tRef = parser.GetNextSibling(tRef)
                        End If
                    End If

                    ' A correlation clause gives its first child's value as the correlation name;
                    ' without one, the table name is used as the correlation.
                    If tRef > 0 Then
                        tRef = parser.GetChild(tRef, 0)
                        If tRef > 0 Then tmpCor = parser.GetValue(tRef)
                    Else
                        tmpCor = table
                    End If

                    ReDim retArray(0)

                    ' fileCount is also advanced by parseNested_Table_Exp and parseTable_Function,
                    ' so all table kinds share one numbering sequence.
                    fileCount += 1
                    ' Row layout: library, table, member, an empty field, correlation, file
                    ' number. When DataBase starts with '*', the three name parts pass through
                    ' fmt400 first; otherwise they are stored as parsed.
                    If Left(DataBase, 1) = "*" Then
                        retArray(0) = fmt400([lib]) & vbTab & fmt400(table) & vbTab & fmt400(mbr) & vbTab & vbTab & tmpCor & vbTab & fileCount
                    Else
                        retArray(0) = [lib] & vbTab & table & vbTab & mbr & vbTab & vbTab & tmpCor & vbTab & fileCount
                    End If
                    fRow = fileCount
                Case "cross_join"
                    ' Only the cross join's first child is parsed, recursively, and its rows are
                    ' appended to retArray.
                    tRef = parser.GetChild(tabRef, 0)
                    tmpArr = parseTable_Ref(tRef, 0)
                    ' colCnt is incremented before each store, so appended rows start at index 1,
                    ' and index 0 holds only what a single-table case put there.
                    For i = 0 To UBound(tmpArr)
                        colCnt += 1
                        ReDim Preserve retArray(colCnt)
                        retArray(colCnt) = tmpArr(i)
                    Next i

                Case "qualified_join"

                    Dim leftCor As String

                    tRef = parser.GetChild(tabRef, 0)
                    'If there are more than 2 children then first is the join type
                    If parser.GetNumChildren(tabRef) = 3 Then
                        joinTyp = parser.GetValue(parser.GetChild(tabRef, 0))
                        ' FULL, RIGHT and LEFT gain OUTER; any other keyword, such as INNER, is
                        ' kept as written.
                        Select Case joinTyp.ToUpper
                            Case "FULL"
                                joinTyp = "FULL OUTER"
                            Case "RIGHT"
                                joinTyp = "RIGHT OUTER"
                            Case "LEFT"
                                joinTyp = "LEFT OUTER"
                        End Select

                        tRef = parser.GetChild(tabRef, 1)
                    End If

                    ' leftCor receives the correlation that the recursive call leaves for the
                    ' left-hand table, and it becomes the third field of every join row below.
                    leftCor = ""
                    tmpArr = parseTable_Ref(tRef, 0, leftCor)
                    For i = 0 To UBound(tmpArr)
                        colCnt += 1
                        ReDim Preserve retArray(colCnt)
                        retArray(colCnt) = tmpArr(i)
                    Next i
                    ' When the left side produced exactly one row, its field 5 is that table's
                    ' file number; a row ending in a tab followed by 3 gives tmpCnt = 3.
                    If UBound(tmpArr) = 0 Then
                        tmpElem = Split(tmpArr(0), vbTab)
                        tmpCnt = CShort(tmpElem(5))
                    End If

                    ' The node after the left table reference is taken as the ON condition. It is
                    ' split into one entry per boolean factor, and all seven lists grow together,
                    ' so index i2 describes the same factor in each list.
                    tRef = parser.GetNextSibling(tRef)
                    Dim JoinAndOr As New System.Collections.Generic.List(Of String)
                    Dim Columns As New System.Collections.Generic.List(Of String)
                    Dim Sign As New System.Collections.Generic.List(Of String)
                    Dim outerFiles As New System.Collections.Generic.List(Of String)
                    Dim outerTables As New System.Collections.Generic.List(Of String)
                    Dim innerFiles As New System.Collections.Generic.List(Of String)
                    Dim innerTables As New System.Collections.Generic.List(Of String)
                    parse_search_conditions_for_join(tRef, JoinAndOr, Columns, Sign, outerFiles, outerTables, innerFiles, innerTables)
                    Dim i2 As Integer
                    For i2 = 0 To Columns.Count - 1
                        ' Rows go one past the current last index of clauseArr(3); UBound requires
                        ' clauseArray and remarksArray to be allocated before this point.
                        tCnt = UBound(clauseArr(3).clauseArray) + 1
                        ReDim Preserve clauseArr(3).clauseArray(tCnt)
                        ReDim Preserve clauseArr(3).remarksArray(tCnt)
                        ' Each row holds this element's correlation, the join type, the left
                        ' correlation and the seven factor fields in list order, and ends with the
                        ' <JOIN> marker.
                        clauseArr(3).clEmpty = False
                        'JoinAndOr, Columns, Sign, outerFiles, outerTables, innerFiles, innerTables
                        clauseArr(3).clauseArray(tCnt) = tmpCor & vbTab _
                         & joinTyp & vbTab _
                         & leftCor & vbTab _
                         & JoinAndOr(i2) & vbTab _
                         & Columns(i2) & vbTab _
                         & Sign(i2) & vbTab _
                         & outerFiles(i2) & vbTab _
                         & outerTables(i2) & vbTab _
                         & innerFiles(i2) & vbTab _
                         & innerTables(i2) & vbTab _
                         & "<JOIN>"

                        ' Six tabs give the join row a remarks entry of seven empty fields.
                        clauseArr(3).remarksArray(tCnt) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab


                    Next
                    fRow = tmpCnt
            End Select

            '+++++++++++++++++++++++++++++
            '++++Move on to the next table
            tabRef = parser.GetNextSibling(tabRef)
        Loop

        parseTable_Ref = VB6.CopyArray(retArray)

    End Function
#Region "New JOINS in SQL"

    ''' <summary>
    ''' Parses a standalone ON condition and returns one row per boolean factor with seven fields:
    ''' connector, factor text, left file, left field, operator, right file, right field. An empty
    ''' string returns Nothing before the parser is touched.
    ''' </summary>
    Public Function ParseJoinConditionSql(strJoinCondition As String) As String() Implements IFormatSql.ParseJoinConditionSql
        'This function parses a search condition from the join clause

        If strJoinCondition.Length = 0 Then Return Nothing

        Dim i As Integer

        'Initialize the parser
        InitializeParser()
        ' The compressed text is parsed from the search_condition grammar symbol, so the input
        ' needs no surrounding SELECT or ON keyword.
        parser.SetInputString(CompressExpression(strJoinCondition))
        parser.SetStartSymbol(parser.GetSymbolID("search_condition"))

        parser.Parse()

        Dim JoinAndOr As New List(Of String)
        Dim Columns As New List(Of String)
        Dim Sign As New List(Of String)
        Dim outerFiles As New List(Of String)
        Dim outerTables As New List(Of String)
        Dim innerFiles As New List(Of String)
        Dim innerTables As New List(Of String)
        ' The walk starts at node id 2, the same id that the Find calls in this file search from.
        parse_search_conditions_for_join(2, JoinAndOr, Columns, Sign, outerFiles, outerTables, innerFiles, innerTables)
        ' Declaring result(Columns.Count) creates Count + 1 elements, so the last one stays
        ' Nothing; two factors give indexes 0 to 2, with index 2 empty.
        Dim result(Columns.Count) As String
        For i = 0 To Columns.Count - 1
            'JoinAndOr, Columns, Sign, outerFiles, outerTables, innerFiles, innerTables
            result(i) = JoinAndOr(i) & vbTab _
             & Columns(i) & vbTab _
             & Sign(i) & vbTab _
             & outerFiles(i) & vbTab _
             & outerTables(i) & vbTab _
             & innerFiles(i) & vbTab _
             & innerTables(i)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Appends one entry per boolean factor to each of the seven lists, in parameter order:
    ''' connector, factor text, left file, left field, operator, right file, right field. The lists
    ''' are only ever added to, so callers pass new ones.
    ''' </summary>
    Private Sub parse_search_conditions_for_join(refNode As Integer,
                               ByRef rtn_on_and_or As List(Of String),
                               ByRef rtn_join_condition As List(Of String),
                               ByRef rtn_file_left As List(Of String),
                               ByRef rtn_field_left As List(Of String),
                               ByRef rtn_operator As List(Of String),
                               ByRef rtn_file_right As List(Of String),
                               ByRef rtn_field_right As List(Of String))
        'This procedure parses all joins and extracts the individual fields and
        'join operators.

        'A condition has the format of
        'boolean_term
        ' boolean_factor
        ' boolean_term_op
        ' boolean_factor
        ' boolean_term_op

        Dim childID As Integer
        Dim j As Integer
        Dim joinCond As String
        VPConnector.DebugPrint("parse_search_conditions_for_join", True)
        '1. Advance to the boolean_term if we can...
        childID = parser.GetChild(refNode, 0)
        j = 0
        ' A factor records the connector in effect when it is reached: ON for the first factor,
        ' AND after an operator inside a term, OR after any top-level child that is not a term.
        ' For A.X = B.X AND A.Y = B.Y OR A.Z = B.Z the three factors get ON, AND and OR.
        joinCond = "ON"
        Dim jc As String = ""
        Do While childID > 0
            If parser.GetLabel(childID) = "boolean_term" Then
                j = parser.GetChild(childID, 0)
                Do While j > 0
                    If parser.GetLabel(j) = "boolean_factor" Then
                        ' The factor's full text is kept next to the extracted parts, so an entry
                        ' still carries the condition when no field can be pulled out.
                        jc = parser.GetValue(j)
                        rtn_on_and_or.Add(joinCond)
                        rtn_join_condition.Add(jc)
                        Dim f1 As String = ""
                        Dim fld1 As String = ""
                        Dim _operator As String = ""
                        Dim f2 As String = ""
                        Dim fld2 As String = ""
                        ' parse_boolean_factor sets all five values, using empty strings where the
                        ' predicate kind has none, so each list gains exactly one element per
                        ' factor.
                        parse_boolean_factor(j, f1, fld1, _operator, f2, fld2)
                        rtn_file_left.Add(f1)
                        rtn_field_left.Add(fld1)
                        rtn_operator.Add(_operator)
                        rtn_file_right.Add(f2)
                        rtn_field_right.Add(fld2)
                    Else
                        joinCond = "AND"
                    End If
                    j = parser.GetNextSibling(j)
                Loop
            Else
                joinCond = "OR"
            End If

            childID = parser.GetNextSibling(childID)
        Loop

    End Sub
    ''' <summary>
    ''' Fills five outputs from one boolean_factor. comp_predicate supplies both sides and the
    ''' operator; between and in supply the left operand and their first later scalar_exp as the
    ''' right side; quantified and null predicates supply only the left side; exists and like leave
    ''' all five empty.
    ''' </summary>
    Private Sub parse_boolean_factor(refNode As Integer,
                                ByRef file_left As String,
                                ByRef field_left As String,
                                ByRef _operator As String,
                                ByRef file_right As String,
                                ByRef field_right As String)
        'Parse an individual boolean_factor and extract the field references
        'and the operator
        'THIS IS NOT THE SAME AS parse_search_conditions

        ' filter has one or more Terms
        ' term has one ore more factors
        ' a factor is a predicate

        Dim tRef As Integer
        Dim tmpRef As Integer

        tRef = refNode
        tRef = parser.GetChild(tRef, 0)
        ' All outputs are cleared first, so a factor that is not a predicate, or a predicate kind
        ' with no case, reports five empty strings.
        file_left = ""
        field_left = ""
        _operator = ""
        file_right = ""
        field_right = ""
        If parser.GetLabel(tRef) <> "predicate" Then Exit Sub

        'Examine the actual predicate
        tRef = parser.GetChild(tRef, 0)

        Select Case parser.GetLabel(tRef)
            Case "exists_predicate"
            Case "like_predicate"
            Case "quantified_comp_predicate", "null_predicate"
                tmpRef = parser.GetChild(tRef, 0)
                ' When the operand is not a field reference, the file is blanked and the field
                ' takes the operand's whole text, so a literal or expression is still reported.
                If Not isExpFieldRef(tmpRef, file_left, field_left) Then
                    file_left = ""
                    field_left = parser.GetValue(parser.GetChild(tRef, 0))
                End If

            Case "between_predicate", "in_predicate"
                tmpRef = parser.GetChild(tRef, 0)
                If Not isExpFieldRef(tmpRef, file_left, field_left) Then
                    file_left = ""
                    field_left = parser.GetValue(parser.GetChild(tRef, 0))
                End If
                ' Only the first scalar_exp after child 0 becomes the right side, and Exit For
                ' ignores any later ones.
                For i As Integer = 1 To parser.GetNumChildren(tRef) - 1
                    If parser.GetLabel(parser.GetChild(tRef, i)) = "scalar_exp" Then
                        tmpRef = parser.GetChild(tRef, i)
                        If Not isExpFieldRef(tmpRef, file_right, field_right) Then
                            file_right = ""
                            field_right = parser.GetValue(parser.GetChild(tRef, i))
                        End If
                        Exit For
                    End If
                Next
            Case "comp_predicate"
                'Get the first child, check if it's a scalar_exp,
                'then get 2 child and 3 child
                tmpRef = parser.GetChild(tRef, 0)
                If Not isExpFieldRef(tmpRef, file_left, field_left) Then
                    file_left = ""
                    field_left = parser.GetValue(parser.GetChild(tRef, 0))
                End If

                ' Child 1 of a comp_predicate is the comparison operator, returned as its text,
                ' for example = or <>.
                _operator = parser.GetValue(parser.GetChild(tRef, 1))

                tmpRef = parser.GetChild(tRef, 2)
                If Not isExpFieldRef(tmpRef, file_right, field_right) Then
                    file_right = ""
                    field_right = parser.GetValue(parser.GetChild(tRef, 2))
                End If

        End Select


    End Sub


#End Region

    ''' <summary>
    ''' Reads a condition made of exactly one comparison between two plain column references into
    ''' the two fields and the operator. Extra children at any level, an unexpected label, or a side
    ''' that is not a column_ref stops the walk.
    ''' </summary>
    Private Sub parseJoinCondition(ByVal refNode As Integer, ByRef joinFld1 As String, ByRef joinOperator As String, ByRef joinfld2 As String)
        'THIS IS A TOTAL COMPROMISE THE LENGTH OF A JOIN IS COMPLETELY UP FOR GRABS
        'HOWEVER FOR THE TIME BEING, I WILL ASSUME THIS CONDITION

        'THe part of the search condition we are interested in is
        'boolean_term
        ' boolean_factor
        '  predicate
        '   comp_predicate
        '    scalar_exp  -- join field 1
        '     value_exp_primary
        '      unsigned_value_spec
        '       literal
        '        column_ref
        '    comp_op  -- join operator
        '    scalar_exp  -- join field 2
        '     value_exp_primary
        '      unsigned_value_spec
        '       literal
        '        column_ref
        'there should not be any optional and/or booleans
        Dim newRef As Integer
        Dim joinCond As String = ""
        Dim fld1 As String = ""
        Dim fld2 As String = ""
        Try

            'Save the search condition
            '1. Check the first search condition
            If parser.GetNumChildren(refNode) > 1 Then Exit Sub
            ' More than one child at any checked level means an AND, an OR or extra parts, so the
            ' single-chain shape is abandoned.
            refNode = parser.GetChild(refNode, 0)
            'boolean_term
            If parser.GetLabel(refNode) <> "boolean_term" Then Exit Sub

            '2. BOOLEAN_TERM
            If parser.GetNumChildren(refNode) > 1 Then Exit Sub
            refNode = parser.GetChild(refNode, 0)
            'boolean_factor
            If parser.GetLabel(refNode) <> "boolean_factor" Then Exit Sub

            '3. BOOLEAN_FACTOR
            If parser.GetNumChildren(refNode) > 1 Then Exit Sub
            refNode = parser.GetChild(refNode, 0)
            If parser.GetLabel(refNode) <> "predicate" Then Exit Sub

            '4. PREDICATE
            If parser.GetNumChildren(refNode) > 1 Then Exit Sub
            refNode = parser.GetChild(refNode, 0)
            'comp_predicate
            If parser.GetLabel(refNode) <> "comp_predicate" Then Exit Sub

            '5. COMP_PREDICATE
            If parser.GetNumChildren(refNode) <> 3 Then Exit Sub
            ' A comp_predicate must have exactly three children: left scalar_exp, comp_op, right
            ' scalar_exp.
            newRef = parser.GetChild(refNode, 0)

            '6. Get the first join field
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            ' After four first-child steps down from scalar_exp, only a column_ref is accepted; a
            ' literal or an expression lands on another label and stops the walk.
            If parser.GetLabel(newRef) <> "column_ref" Then Exit Sub
            fld1 = parser.GetValue(newRef)

            '7. get the join operator
            newRef = parser.GetChild(refNode, 1)
            joinCond = parser.GetValue(newRef)

            '8. Get the second join field
            newRef = parser.GetChild(refNode, 2)
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            newRef = parser.GetChild(newRef, 0)
            If parser.GetLabel(newRef) <> "column_ref" Then Exit Sub
            fld2 = parser.GetValue(newRef)
        Catch excp As Exception
            ' Errors are only logged through VPConnector.DebugPrint; Finally still returns
            ' whatever was read.
            Dim tmpStr As String
            tmpStr = "Error in clsFormatSql.parseJoinCondition"
            VPConnector.DebugPrint(tmpStr, True)
            tmpStr = excp.Message
            VPConnector.DebugPrint(tmpStr, True)
        Finally
            ' Finally also runs after each Exit Sub, so the outputs are always written. For
            ' example, a column compared with a literal sets joinFld1 and joinOperator and leaves
            ' joinfld2 empty, while an early exit leaves all three empty.
            joinFld1 = fld1
            joinOperator = joinCond
            joinfld2 = fld2

        End Try
    End Sub
    ''' <summary>
    ''' Builds a six-field row for a parenthesised subselect: two empty fields, the subselect text
    ''' in field 2, an empty field, the alias in field 4 and the next fileCount number in field 5,
    ''' the position parseTable_Ref reads.
    ''' </summary>
    Private Function parseNested_Table_Exp(ByRef refNode As Integer) As String
        Dim tRef As Integer
        Dim subSelStr As String
        Dim aliasName As String

        'Get a table reference
        tRef = parser.GetChild(refNode, 0)
        Do While tRef > 0
            Dim tValue As String = parser.GetValue(tRef)
            Select Case parser.GetLabel(tRef)
                Case "fullselect"
                    ' The fullselect text opens with a parenthesis; ORDER BY and FETCH FIRST text
                    ' follow it, each after one space, and the closing parenthesis is added after
                    ' the loop.
                    subSelStr = "(" & tValue
                Case "order_by_clause"
                    subSelStr = subSelStr & " " & tValue
                Case "fetch_first_clause"
                    subSelStr = subSelStr & " " & tValue
                Case "correlation_clause"
                    'THE first child is a table_name
                    Dim nameChild As Integer = 0
                    ' The alias is the first child's value; without a correlation_clause,
                    ' aliasName is never assigned.
                    nameChild = parser.GetChild(tRef, 0)
                    If nameChild > 0 Then
                        aliasName = parser.GetValue(nameChild)
                    End If
            End Select
            tRef = parser.GetNextSibling(tRef)
        Loop
        subSelStr += ")"
        fileCount += 1
        '
        parseNested_Table_Exp = vbTab & vbTab _
                                & subSelStr & vbTab _
                                & vbTab _
                                & aliasName & vbTab _
                                & fileCount

    End Function
    ''' <summary>
    ''' Builds the same kind of row for a table function, holding TABLE ( followed by the function
    ''' text and a closing parenthesis in field 3, the alias in field 4 and the next fileCount
    ''' number in field 5.
    ''' </summary>
    Private Function parseTable_Function(ByRef refNode As Integer) As String
        Dim tRef As Integer
        Dim TableFunction As String
        Dim aliasName As String

        'Get a table reference
        tRef = parser.GetChild(refNode, 0)
        Do While tRef > 0
            Dim tValue As String = parser.GetValue(tRef)
            Select Case parser.GetLabel(tRef)
                Case "function_spec"
                    TableFunction = "TABLE (" & tValue
                Case "correlation_clause"
                    'THE first child is a table_name
                    Dim nameChild As Integer = 0
                    nameChild = parser.GetChild(tRef, 0)
                    If nameChild > 0 Then
                        aliasName = parser.GetValue(nameChild)
                    End If
            End Select
            tRef = parser.GetNextSibling(tRef)
        Loop
        TableFunction += ")"
        fileCount += 1
        '
        Return vbTab & vbTab _
                  & vbTab _
                  & TableFunction & vbTab _
                  & aliasName & vbTab _
                  & fileCount

    End Function
    ''' <summary>
    ''' Formats a WHERE clause, or a HAVING clause when cl equals HAVING ignoring case, into the
    ''' current clause slot. On Error Resume Next lets each later step run even if an earlier one
    ''' fails.
    ''' </summary>
    Private Function fmtWhereHaving(ByRef cl As String)
        On Error Resume Next

        'Format Where or Having clause.
        Dim searchCondition As Integer
        Dim lblStr As String
        Dim Z As Short
        Dim arrCnt As Integer
        Dim currClauseText As String
        Dim stat As Short

        If StrComp(cl, "HAVING", CompareMethod.Text) = 0 Then
            currClauseText = addTabs(ind) & addClauseTabs("HAVING")
            stat = Len("HAVING")
        Else
            currClauseText = addTabs(ind) & addClauseTabs("WHERE")
            stat = Len("WHERE")
        End If
        Dim dummy As Boolean = False
        Dim dummy2 As Boolean = False
        Dim dummy3 As Boolean = True
        addToElArr(currClauseText, dummy, dummy2, dummy3)
        'Now get the filter label
        curErrorOffset += Len(currClauseText) - stat - 1
        ' The search condition is found from node 2 and formatted recursively, and then addNodes
        ' builds the ElemArr that the loop below joins.
        searchCondition = parser.Find(".search_condition", 2)
        lblStr = fmtWhereHavingR(searchCondition, True)


        '3. Create the filter array
        addNodes(-1, 0)

        'Store the filter
        ReDim clauseArr(curClause).clauseArray(0)
        ' clauseArray and remarksArray are reset to one element each before the formatted text is
        ' stored.
        ReDim clauseArr(curClause).remarksArray(0)

        'The WHERE and HAVING have a label that name can be extracted from. We add a column to the
        'end of Elem Array to align the expressions.

        arrCnt = safeUbound(clauseArr(curClause).ElemArr)

        ' Elements 1 to arrCnt - 1 are joined, leaving out element 0 and the last element; with
        ' ElemArr up to index 4, the text is elements 1, 2 and 3.
        currClauseText = ""
        For Z = 1 To arrCnt - 1
            currClauseText = currClauseText & clauseArr(curClause).ElemArr(Z)
        Next Z
        clauseArr(curClause).clauseArray(0) = currClauseText
        ReDim Preserve clauseArr(curClause).clauseArray(1)
        ' Index 1 starts as a copy of the full text, and extractJoinsFromWhere overwrites it once
        ' it stores any row, because its numbering starts at 1.
        clauseArr(curClause).clauseArray(1) = clauseArr(curClause).clauseArray(0)

        extractJoinsFromWhere()

        saveClauseErrors()

    End Function
    ''' <summary>
    ''' Moves leading field-to-field comparisons of a WHERE condition into join rows in
    ''' clauseArr(curClause), then appends the remaining terms as raw text. Only a search_condition
    ''' with a single boolean_term child, meaning no top-level OR, is examined.
    ''' </summary>
    Private Function extractJoinsFromWhere()

        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        '1. This function copies SQL style joins from the WHERE Clause
        'into the clause array. a qualified join condition must
        'have the following structure
        'search_condition
        ' boolean_term
        '  boolean_factor
        '   predicate
        '    comp_predicate
        '     scalar_exp (table.field)
        '      value_exp_primary
        '       unsigned_value_spec
        '        literal
        '         column_ref
        'scalar_exp
        'comp_op
        'scalar_exp
        ' More than one boolean_term cannot be a join
        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        Dim whereTerm As Integer
        whereTerm = parser.Find(".search_condition", 2)
        Dim prevTerm As Integer
        Dim commaRef As Integer
        Dim tCnt As Short
        Dim termOp As String
        Dim workFld() As String
        Dim workFile() As String
        Dim lastJoin As Integer

        ' A missing condition, more than one top-level child, or a first child that is not a
        ' boolean_term leaves the clause array as fmtWhereHaving stored it.
        If whereTerm = 0 Then Exit Function
        If parser.GetNumChildren(whereTerm) > 1 Then Exit Function
        whereTerm = parser.GetChild(whereTerm, 0)
        If whereTerm = 0 Then Exit Function
        If parser.GetLabel(whereTerm) <> "boolean_term" Then Exit Function

        prevTerm = whereTerm
        whereTerm = parser.GetChild(whereTerm, 0)

        ' Factors are read in order, and the loop ends at the first one that is not a comparison
        ' with field references on both sides; operator nodes between factors produce no row.
        Do While whereTerm > 0
            'We are modeling a definition of
            'boolean_term
            ' scalar_exp -optional
            ' comp_op   -optional
            ' scalar_exp  -optional
            ' boolean_term_op
            ' scalar_exp etc
            'Right now we only care about Scalar_exp Comp_op scalar_exp boolean_term_op.
            'Move other children to the new clause
            'Move joins to the new clause
            Dim fldCnt As Short
            fldCnt = 0
            ' Index 0 is unused: fldCnt numbers the two scalar_exp sides 1 and 2, and the fresh
            ' arrays stop an operator node from producing a row.
            ReDim workFile(2)
            ReDim workFld(2)
            'Disect each term
            Select Case parser.GetLabel(whereTerm)
                Case "boolean_factor"
                    'Test for boolean_factor_op
                    commaRef = parser.GetChild(whereTerm, 0)

                    If parser.GetLabel(commaRef) = "predicate" Then
                        commaRef = parser.GetChild(commaRef, 0)
                        If parser.GetLabel(commaRef) = "comp_predicate" Then
                            commaRef = parser.GetChild(commaRef, 0)

                            While commaRef > 0
                                Select Case parser.GetLabel(commaRef)
                                    Case "comp_op"
                                        'If any comparator
                                        termOp = parser.GetValue(commaRef)
                                    Case "scalar_exp"
                                        fldCnt = fldCnt + 1
                                        ' Exit Do inside this While leaves the outer Do loop, so a
                                        ' side that is not a field reference ends join extraction
                                        ' for the whole condition.
                                        If isExpFieldRef(commaRef, _
                                              workFile(fldCnt), _
                                              workFld(fldCnt)) Then
                                        Else
                                            'Not a field reference, stop looking for joins
                                            Exit Do
                                        End If

                                End Select
                                commaRef = parser.GetNextSibling(commaRef)

                            End While
                            'A side that is no expression (a subquery), stop looking for joins
                            If fldCnt < 2 Then Exit Do
                        Else
                            'Not a comparison, stop looking for joins
                            Exit Do
                        End If
                    Else
                        'Not a predicate, stop looking for joins
                        Exit Do
                    End If

                Case "boolean_factor_op"
            End Select

            ' A row needs both field names. Its fields are left file, left field, operator, right
            ' file, right field and the factor's full text; tCnt starts at 0, so the first row
            ' lands at index 1.
            If UpgradeSupport.lenb(workFld(1)) > 0 And UpgradeSupport.lenb(workFld(2)) > 0 Then
                tCnt += 1
                ReDim Preserve clauseArr(curClause).clauseArray(tCnt)
                clauseArr(curClause).clauseArray(tCnt) = workFile(1) & vbTab _
                & workFld(1) & vbTab _
                & termOp & vbTab _
                & workFile(2) & vbTab _
                & workFld(2) & vbTab _
                & parser.GetValue(whereTerm)

                ' lastJoin records where the joins stopped, so the rest of the condition can be
                ' copied after them.
                lastJoin = whereTerm
            End If

            whereTerm = parser.GetNextSibling(whereTerm)
        Loop

        'Now resume with the boolean terms after the last join
        whereTerm = lastJoin
        ' The operator right after the last join is skipped. For A.K = B.K AND A.X > 5, that AND
        ' is dropped and A.X > 5 is appended as its own row.
        If whereTerm > 0 Then
            commaRef = parser.GetNextSibling(whereTerm)
            Select Case parser.GetLabel(commaRef)
                Case "boolean_term_op", "boolean_factor_op"
                    'Skip this term
                    whereTerm = commaRef
            End Select
        End If

        ' Every later sibling, factor or operator, becomes one raw-text row; when no join was
        ' found, lastJoin is 0 and nothing is appended.
        Do While whereTerm > 0
            whereTerm = parser.GetNextSibling(whereTerm)
            If whereTerm > 0 Then
                tCnt += 1
                ReDim Preserve clauseArr(curClause).clauseArray(tCnt)
                clauseArr(curClause).clauseArray(tCnt) = parser.GetValue(whereTerm)

            End If
        Loop

    End Function
#End Region
End Class
