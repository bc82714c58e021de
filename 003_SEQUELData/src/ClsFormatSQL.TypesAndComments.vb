' Infers and compares expression types and places comments for SQL formatting, using a shared
' grammar parser. buildCommentArray records the position and length of each brace or slash-star
' comment in a statement. getComments later hands those comments to parse-tree nodes of the
' current clause, clearing each entry it returns so no comment is given out twice. getFldType,
' typeCheck and convertLiterals resolve and compare expression types, while isExpFieldRef,
' DoesExpContainAggFunction and IsJoinConditionSimple inspect the tree parsed from a string.
' buildCommentArray must run before getComments, which also needs curClause, clauseArr and the
' parser to describe the same clause.
Imports IBM.Data.DB2.iSeries
Imports SEQUEL.Data.dataStore
Imports SEQUEL.Data.GlobalELs

Partial Friend Class ClsFormatSQL
    Implements IFormatSql


    ''' <summary>
    ''' Statement text that getComments copies comment text from; its positions are read as matching
    ''' SQLstmtCleared and CommentArray, so all three must describe the same statement.
    ''' </summary>
    Private mvarSQLstmt As String
    ''' <summary>
    ''' Text that getComments searches for the next delimiter after a node, at the same positions as
    ''' mvarSQLstmt.
    ''' </summary>
    Private SQLstmtCleared As String

    ''' <summary>
    ''' Comments found by buildCommentArray, stored from index 1 with element 0 left empty. An entry
    ''' whose commentStart is 0 has already been handed out by getComments.
    ''' </summary>
    Private CommentArray() As commentType

    ''' <summary>
    ''' Looks up a field reference name, ignoring case, in knownFieldRefs from index 1 and maps its
    ''' refType text to an expType. Only the first matching entry counts. A name that is not listed,
    ''' or a listed refType outside these cases, gives expinvalid. Plain and 'f' character kinds
    ''' both map to expcharacter, and 'number' and 'fbin' both map to expsmallint.
    ''' </summary>
    Private Function getFldType(ByRef fld As String) As expType
        On Error GoTo nope
        Dim i As Short
        Dim ret As expType = expType.expinvalid
        For i = 1 To UBound(knownFieldRefs)
            If StrComp(fld, knownFieldRefs(i).refName, CompareMethod.Text) = 0 Then
                Select Case knownFieldRefs(i).refType
                    Case "name"
                        ret = expType.expcharacter
                    Case "number"
                        ret = expType.expsmallint
                    Case "date"
                        ret = expType.expdate
                    Case "qstring"
                        ret = expType.expcharacter
                    Case "expr"
                        ret = expType.expunknown
                    Case "fchar"
                        ret = expType.expcharacter
                    Case "fpkd"
                        ret = expType.expdecimal
                    Case "fznd"
                        ret = expType.expnumeric
                    Case "fdate"
                        ret = expType.expdate
                    Case "fbin"
                        ret = expType.expsmallint
                    Case "fsingle"
                        ret = expType.expreal
                    Case "fdouble"
                        ret = expType.expdouble
                    Case "ftime"
                        ret = expType.exptime
                    Case "ftimestamp"
                        ret = expType.exptimestamp
                    Case "fvchar"
                        ret = expType.expcharactervar
                    Case "fnone"
                        ret = expType.expunknown
                End Select
                Exit For
            End If
        Next
9999:
        Return ret
nope:
        ' Reached only through On Error, for example when knownFieldRefs has no elements to bound,
        ' so a failed lookup reports unknown rather than invalid.
        Return expType.expunknown
    End Function


    ''' <summary>
    ''' Reports whether an expression of type chkType may be used where reqType is required. Wider
    ''' numeric targets accept narrower numerics and matching literals: expinteger accepts
    ''' explitSmallInt, but expdecimal given to expinteger sets errMsg to 'should be an Integer.'
    ''' and returns False. errMsg holds only a sentence fragment.
    ''' </summary>
    Private Function typeCheck(ByRef reqType As expType, ByRef chkType As expType, Optional ByRef errMsg As String = "") As Boolean
        If Not typeCheckingOn Then Return True
        ' This sets the return value without leaving. An unknown chkType therefore falls through
        ' every case below and still returns True, even where errMsg is also filled in. Any other
        ' mismatch returns the default False.
        If chkType = expType.expunknown Then typeCheck = True
        ' A reqType with no case here, such as expinvalid, leaves errMsg unchanged and returns
        ' False unless chkType is unknown.
        Select Case reqType
            Case expType.expunknown
                Return True
            Case expType.expany
                Return True
            Case expType.expspecialvalue
                Select Case chkType
                    Case expType.expspecialvalue
                        Return True
                    Case Else
                        errMsg = "should be a Special Value."
                End Select
            Case expType.expsmallint
                Select Case chkType
                    Case expType.expsmallint, expType.explitSmallInt
                        Return True
                    Case Else
                        errMsg = "should be a Small Integer."
                End Select
            Case expType.expinteger
                Select Case chkType
                    Case expType.expsmallint, expType.expinteger, expType.explitSmallInt, expType.explitInteger
                        Return True
                    Case Else
                        errMsg = "should be an Integer."
                End Select
            Case expType.expbigint
                Select Case chkType
                    Case expType.expsmallint, expType.expinteger, expType.expbigint, expType.explitSmallInt, expType.explitInteger, expType.explitBigInt
                        Return True
                    Case Else
                        errMsg = "should be a Big Integer."
                End Select
            Case expType.expnumeric
                Select Case chkType
                    Case expType.expnumeric, expType.expinteger, expType.expsmallint, expType.expbigint
                        Return True
                    Case expType.explitSmallInt, expType.explitInteger, expType.explitBigInt, expType.expLitNumeric
                        Return True
                    Case Else
                        errMsg = "should be Numeric."
                End Select
            Case expType.expdecimal
                Select Case chkType
                    Case expType.expdecimal, expType.expnumeric, expType.expinteger, expType.expsmallint, expType.expbigint
                        Return True
                    Case expType.explitSmallInt, expType.explitInteger, expType.explitBigInt, expType.expLitNumeric, expType.expLitDecimal
                        Return True
                    Case Else
                        errMsg = "should be a Decimal Number."
                End Select
            Case expType.expreal
                Select Case chkType
                    ' expliteral is accepted here, matching convertLiterals, which turns it into
                    ' expreal.
                    Case expType.expsmallint, expType.expinteger, expType.expbigint, expType.expnumeric, expType.expdecimal, expType.expreal, expType.expdouble, _
                            expType.explitSmallInt, expType.explitInteger, expType.explitBigInt, expType.expLitNumeric, expType.expLitDecimal, expType.expliteral
                        Return True
                    Case Else
                        errMsg = "should be a numeric"
                End Select
            Case expType.expdouble
                Select Case chkType
                    ' Double is the widest numeric target. Besides every numeric kind and literal,
                    ' it also accepts the three duration types.
                    Case expType.expsmallint, expType.expinteger, expType.expbigint, expType.expnumeric, expType.expdecimal, expType.expreal, expType.expdouble, _
                            expType.explitSmallInt, expType.explitInteger, expType.explitBigInt, expType.expLitNumeric, expType.expLitDecimal, expType.expLitdouble, _
                            expType.expliteral, expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
                        Return True
                    Case Else
                        errMsg = "should be a numeric"
                End Select
            Case expType.expcharacter, expType.expcharactervar
                Select Case chkType
                    Case expType.expcharacter, expType.expcharactervar, expType.expLitCharacter
                        Return True
                    Case Else
                        errMsg = "should be Character."
                End Select
            Case expType.explitSmallInt
                Select Case chkType
                    Case expType.explitSmallInt
                        Return True
                    Case Else
                        errMsg = "should be a Literal Small Integer."
                End Select
            Case expType.explitInteger
                Select Case chkType
                    Case expType.explitSmallInt, expType.explitInteger
                        Return True
                    Case Else
                        errMsg = "should be a Literal Integer."
                End Select
            Case expType.explitBigInt
                Select Case chkType
                    ' Literal targets accept literal kinds up to their own size. The larger ones
                    ' also accept the non-literal expbigint.
                    Case expType.expbigint, expType.explitBigInt, expType.explitSmallInt, expType.explitInteger
                        Return True
                    Case Else
                        errMsg = "should be a Literal Big Integer."
                End Select
            Case expType.expLitDecimal
                Select Case chkType
                    Case expType.expbigint, expType.explitSmallInt, expType.explitInteger, expType.expLitDecimal
                        Return True
                    Case Else
                        errMsg = "should be a Literal Decimal Number."
                End Select

            Case expType.expLitNumeric
                Select Case chkType
                    Case expType.expbigint, expType.explitSmallInt, expType.explitInteger, expType.expLitDecimal, expType.expLitNumeric
                        Return True
                    Case Else
                        errMsg = "should be a Literal Numeric."
                End Select
            Case expType.expLitdouble
                Select Case chkType
                    Case expType.expbigint, expType.explitSmallInt, expType.explitInteger, expType.expLitDecimal, expType.expLitNumeric, expType.expLitdouble
                        Return True
                    Case Else
                        errMsg = "should be a Literal Double-Precision Floating-Point Number."
                End Select
            Case expType.expliteral
                Select Case chkType
                    Case expType.expbigint, expType.explitSmallInt, expType.explitInteger, expType.expLitDecimal, expType.expLitNumeric, expType.expLitdouble, expType.expliteral
                        Return True
                    Case Else
                        errMsg = "should be a Literal Single-Precision Floating-Point Number."
                End Select
            Case expType.expLitCharacter
                Select Case chkType
                    Case expType.expLitCharacter
                        Return True
                    Case Else
                        errMsg = "should be a Literal Character."
                End Select
            Case expType.expdate
                Select Case chkType
                    Case expType.expdate
                        Return True
                    ' Date, time and timestamp targets also accept character values and character
                    ' literals, so a quoted date string passes.
                    Case expType.expcharacter, expType.expLitCharacter
                        Return True
                    Case Else
                        errMsg = "should be a Date."
                End Select
            Case expType.exptime
                Select Case chkType
                    Case expType.exptime
                        Return True
                    Case expType.expcharacter, expType.expLitCharacter
                        Return True
                    Case Else
                        errMsg = "should be a Time."
                End Select
            Case expType.exptimestamp
                Select Case chkType
                    Case expType.exptimestamp
                        Return True
                    Case expType.expcharacter, expType.expLitCharacter
                        Return True
                    Case Else
                        errMsg = "should be a Timestamp."
                End Select
            Case expType.expdateduration
                Select Case chkType
                    Case expType.expdateduration
                        Return True
                    Case Else
                        errMsg = "should be a Date Duration."
                End Select
            Case expType.exptimeduration
                Select Case chkType
                    Case expType.exptimeduration
                        Return True
                    Case Else
                        errMsg = "should be a Time Duration."
                End Select
            Case expType.exptimestampduration
                Select Case chkType
                    Case expType.exptimestampduration
                        Return True
                    Case Else
                        errMsg = "should be a Timestamp Duration."
                End Select
            Case expType.expdatalink
                Select Case chkType
                    Case expType.expdatalink
                        Return True
                    Case Else
                        errMsg = "should be a Datalink."
                End Select
            Case expType.exprowid
                Select Case chkType
                    Case expType.exprowid
                        Return True
                    Case Else
                        errMsg = "should be a Rowid."
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Maps each literal type to the ordinary type of the same family, so a literal's type can be
    ''' used like any expression type. expliteral becomes expreal, and every non-literal type passes
    ''' through unchanged.
    ''' </summary>
    Private Function convertLiterals(ByVal tmpType As expType) As expType
        Select Case tmpType
            Case expType.expLitCharacter
                Return expType.expcharacter
            Case expType.expLitDecimal
                Return expType.expdecimal
            Case expType.expLitdouble
                Return expType.expdouble
            Case expType.explitInteger
                Return expType.expinteger
            Case expType.expLitNumeric
                Return expType.expnumeric
            Case expType.expliteral
                Return expType.expreal
            Case expType.explitSmallInt
                Return expType.expsmallint
            Case expType.explitBigInt
                Return expType.expbigint
            Case Else
                Return tmpType
        End Select
    End Function

    ''' <summary>
    ''' Scans the statement once and records each comment as a 1-based start position and length in
    ''' CommentArray. It handles brace comments and slash-star comments, each of which may nest.
    ''' Because sql is ByRef, the caller's string also gets its line breaks turned into spaces.
    ''' </summary>
    Private Sub buildCommentArray(ByRef sql As String)
        Dim stmtLen, delStart, delEnd As Single
        Dim curChar, nxtChar, LLcurChar, delimStr As String
        Dim BrClosureLevel, commentArrayIndex As Short
        Dim i As Single

        ' Each CR or LF is replaced by exactly one space, so the length and every position stay
        ' the same and the recorded positions still index the original statement text.
        sql = Replace(sql, vbCr, " ") : sql = Replace(sql, vbLf, " ")

        stmtLen = Len(sql)
        ' Discards comments from any earlier statement; new entries are appended from index 1.
        ReDim CommentArray(0)


        For i = 1 To stmtLen
            curChar = Mid(sql, i, 1)
            nxtChar = Mid(sql & " ", i + 1, 1)


            If curChar = "{" Then
                ' Positions pass through CShort, so a comment starting past 32767 raises an
                ' overflow.
                delStart = CShort(i)
                delimStr = curChar
                BrClosureLevel = 1
                ' Counts nesting until the matching close brace or the end of the text. For 'a {x}
                ' b' the loop stops at i=5 on the close brace, giving start 3 and length 6-3=3,
                ' exactly '{x}'. An unclosed brace runs to the end of the statement.
                Do While Not (BrClosureLevel = 0 Or i >= stmtLen)
                    i += 1
                    LLcurChar = Mid(sql, i, 1)
                    If LLcurChar = "{" Then BrClosureLevel += 1
                    If LLcurChar = "}" Then BrClosureLevel -= 1
                Loop
                ' After recording, the For loop's Next moves i past the closing character, so text
                ' inside a comment is never scanned as code.
                commentArrayIndex += 1
                delEnd = CShort(i + 1)

                ReDim Preserve CommentArray(commentArrayIndex)
                CommentArray(commentArrayIndex).commentStart = delStart
                CommentArray(commentArrayIndex).commentLen = delEnd - delStart
            ElseIf curChar = "/" And nxtChar = "*" Then
                delStart = CShort(i)
                i += 1
                BrClosureLevel = 1
                Do While Not (BrClosureLevel = 0 Or i >= stmtLen)
                    i += 1
                    LLcurChar = Mid(sql, i, 1)
                    If LLcurChar = "/" And Mid(sql & " ", i + 1, 1) = "*" Then BrClosureLevel += 1
                    If LLcurChar = "*" And Mid(sql & " ", i + 1, 1) = "/" Then BrClosureLevel -= 1
                Loop
                ' Moves onto the closing slash so the recorded length includes it and scanning
                ' resumes after the comment.
                i += 1
                commentArrayIndex += 1
                delEnd = CShort(i + 1)

                ReDim Preserve CommentArray(commentArrayIndex)
                CommentArray(commentArrayIndex).commentStart = delStart
                CommentArray(commentArrayIndex).commentLen = delEnd - delStart
            Else

            End If

        Next i
    End Sub
    ''' <summary>
    ''' Returns the text of comments that belong to node tmpNode of the current clause and clears
    ''' each one it returns, so a comment attaches to at most one node. Parser positions are
    ''' relative to the clause, so clauseArr(curClause).clStart is added to turn them into statement
    ''' positions. With getBefore set, it takes comments between the clause start and the node.
    ''' Otherwise it takes those after the node's start and before the next node, the next delimiter
    ''' or toNode, and the clause end. A nonzero delimLoc is a clause-relative end used instead of
    ''' the clause length.
    ''' </summary>
    Private Function getComments(ByRef tmpNode As Integer, Optional ByRef getBefore As Boolean = False, Optional ByRef toNode As Integer = 0, _
                                 Optional ByRef delimLoc As Short = 0) As String
        Const StrList As String = ",./()="
        Dim j, j2, j3, j4, j5, j6, j8 As Short
        Dim delimStart, curCommentStart As Short
        Dim comments As String
        Dim found As Boolean


        delimStart = clauseArr(curClause).clStart
        found = False

        ' Returns Nothing early when no comment starts after the clause start. This also covers a
        ' CommentArray that holds only element 0.
        For j = 1 To UBound(CommentArray)
            If CommentArray(j).commentStart > delimStart Then
                found = True
                Exit For
            End If
        Next
        If Not found Then Return Nothing

        ' j2 and j3 are the node's start and end as statement positions. For a clause starting at
        ' 100 and a node at clause position 5 with size 3, j2 is 105 and j3 is 108.
        j2 = CShort(parser.GetValuePos(tmpNode) + delimStart)
        j3 = CShort(j2 + parser.GetValueSize(tmpNode))


        ' j8 is the outer limit for collecting comments: the clause end, or delimLoc when the
        ' caller gives one.
        If delimLoc = 0 Then
            j8 = CShort(delimStart + clauseArr(curClause).clLen)
        Else
            j8 = CShort(delimLoc + delimStart)
        End If

        'comments belong to start of previous clause 
        If getBefore Then
            For j = 1 To UBound(CommentArray)
                curCommentStart = CommentArray(j).commentStart
                If curCommentStart > delimStart Then
                    If curCommentStart > 0 And curCommentStart < j2 And curCommentStart > delimStart Then
                        ' Comments are joined in the order buildCommentArray found them. Each is
                        ' then zeroed so the checks here and in later calls skip it.
                        comments &= Mid(mvarSQLstmt, CommentArray(j).commentStart, CommentArray(j).commentLen)
                        CommentArray(j).commentStart = 0
                        CommentArray(j).commentLen = 0
                    End If
                End If
            Next
            'comments belong to end of clause.
        Else
            ' j4 is the nearest of the StrList characters found from the node's end onward, kept
            ' only if it comes before j8. Continuing the example with j8 at 150 and a comma at
            ' 112, j4 becomes 112. A comment at 109 can then be taken, while one at 115 is left
            ' for a later node.
            If toNode = 0 Then
                j4 = j8
                For j = 1 To Len(StrList)
                    j5 = CShort(InStr(j3, SQLstmtCleared, Mid(StrList, j, 1)))
                    If j5 > 0 And j5 < j4 Then
                        j4 = j5
                    End If
                Next
            Else
                ' When a target node is given, its start replaces the delimiter search.
                j4 = CShort(parser.GetValuePos(toNode) + delimStart)
            End If
            ' A zero position here falls back to the clause limit.
            If j4 = 0 Then
                j4 = j8
            End If


            ' j6 becomes the start of the first later node that begins past the current node's
            ' end. If none does, or there are no later nodes, it is set to j8 below.
            For j = CShort(tmpNode + 1) To CShort(parser.GetNumNodes)
                j6 = CShort(parser.GetValuePos(j) + delimStart)
                If j6 > j3 Then
                    Exit For
                End If
            Next
            If j6 <= j3 Then
                j6 = j8
            End If
            For j = 1 To UBound(CommentArray)
                curCommentStart = CommentArray(j).commentStart
                If curCommentStart > delimStart And curCommentStart < j8 Then
                    ' A comment qualifies only if it starts after the node's start and before each
                    ' of j8, j6 and j4. Zeroed entries fail the start checks.
                    If curCommentStart > 0 And curCommentStart > j2 And curCommentStart < j6 Then
                        If curCommentStart < j4 Then
                            comments &= Mid(mvarSQLstmt, CommentArray(j).commentStart, CommentArray(j).commentLen)
                            CommentArray(j).commentStart = 0
                            CommentArray(j).commentLen = 0
                        End If
                    End If
                End If
            Next
        End If

        Return comments
    End Function

    ''' <summary>
    ''' Returns True when the expression node is nothing but a column reference, reached through
    ''' single children labelled term, factor, expfact and column_ref. A two-part reference sets
    ''' FileName from its first part and fldName from its second. A one-part reference sets only
    ''' fldName and leaves FileName as it was. Any branching, other label or part that is a
    ''' SEQUEL_Variable returns False and leaves both outputs unchanged.
    ''' </summary>
    Private Function isExpFieldRef(ByRef curnode As Integer, ByRef FileName As String, ByRef fldName As String) As Boolean
        Dim tmpChild As Integer

        tmpChild = curnode
        If parser.GetNumChildren(tmpChild) = 1 Then
            tmpChild = parser.GetChild(tmpChild, 0)
            If parser.GetLabel(tmpChild) = "term" Then
                If parser.GetNumChildren(tmpChild) = 1 Then
                    tmpChild = parser.GetChild(tmpChild, 0)
                    If parser.GetLabel(tmpChild) = "factor" Then
                        If parser.GetNumChildren(tmpChild) = 1 Then
                            tmpChild = parser.GetChild(tmpChild, 0)
                            If parser.GetLabel(tmpChild) = "expfact" Then
                                If parser.GetNumChildren(tmpChild) = 1 Then
                                    tmpChild = parser.GetChild(tmpChild, 0)
                                    If parser.GetLabel(tmpChild) = "column_ref" Then
                                        If parser.GetNumChildren(tmpChild) > 1 Then
                                            If isVar(parser.GetChild(tmpChild, 0)) Then GoTo Nope
                                            If isVar(parser.GetChild(tmpChild, 1)) Then GoTo Nope
                                            FileName = parser.GetValue(parser.GetChild(tmpChild, 0))
                                            fldName = parser.GetValue(parser.GetChild(tmpChild, 1))
                                        Else
                                            If isVar(parser.GetChild(tmpChild, 0)) Then GoTo Nope
                                            fldName = parser.GetValue(parser.GetChild(tmpChild, 0))
                                        End If
                                        isExpFieldRef = True
                                        Dim v As String = parser.GetValue(tmpChild)
9999:
                                        Exit Function
                                    Else
                                        GoTo Nope
                                    End If
                                Else
                                    GoTo Nope
                                End If
                            Else
                                GoTo Nope
                            End If
                        Else
                            GoTo Nope
                        End If
                    Else
                        GoTo Nope
                    End If
                Else
                    GoTo Nope
                End If
            Else
                GoTo Nope
            End If
        End If
' Every failed test jumps here, returning the default False.
Nope:
        Exit Function
    End Function
    ''' <summary>
    ''' True when the node's first child is labelled SEQUEL_Variable; a node with no children is not
    ''' a variable. The Long argument is narrowed with CInt for each parser call.
    ''' </summary>
    Private Function isVar(ByVal tstNode As Long) As Boolean
        If parser.GetNumChildren(CInt(tstNode)) > 0 Then
            tstNode = parser.GetChild(CInt(tstNode), 0)
            If parser.GetLabel(CInt(tstNode)) = "SEQUEL_Variable" Then
                isVar = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Parses strExp on its own and reports whether a set_fct_spec node appears anywhere in the
    ''' tree, using the '*.' search pattern. booleancheck parses it as a search condition; otherwise
    ''' it is parsed as a single select-list item. It works on the same parser member the other
    ''' methods read.
    ''' </summary>
    Public Function DoesExpContainAggFunction(ByVal strExp As String, Optional ByVal booleancheck As Boolean = False) As Boolean Implements IFormatSql.DoesExpContainAggFunction
        Dim start As Long
        Dim ret As Long
        InitializeParser()
        parser.SetInputString(strExp)
        If booleancheck Then
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If
        parser.Parse()
        start = parser.StartSearch("*.set_fct_spec", 0)
        ' Any positive result from FindNext counts as a match.
        ret = parser.FindNext(CInt(start))
        If ret > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsJoinConditionSimple(ByVal strJoinCondition As String) As Boolean Implements IFormatSql.IsJoinConditionSimple
        '
        'The first implementation considers condition to be simple only if:
        '1. It is in the form of "table1.field1 = table2.field2" 
        '2. It is not null
        '3. No join condition is also a simple one
        '
        Dim bIsSimple As Boolean
        ' A missing or empty condition counts as simple.
        If strJoinCondition Is Nothing OrElse strJoinCondition.Length = 0 Then Return True
        bIsSimple = False
        InitializeParser()
        ' The condition is passed through modCommon.CompressExpression before parsing, so node
        ' values come from that compressed form.
        parser.SetInputString(modCommon.CompressExpression(strJoinCondition))
        parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        parser.Parse()
        Dim nodeBooleanTerm, nodeBooleanFactor As Integer
        Dim nodePredicate As Integer
        Dim nodeCompPred As Integer
        Dim nodeExp1 As Integer
        Dim nodeExp2 As Integer
        'first get the comp_pred node
        nodeBooleanTerm = 0
        Try
            ' Node 2 is taken as the top of the condition's tree. Each level below must have a
            ' single child with the expected label. Any other shape leaves the result False
            ' through Exit Try.
            nodeBooleanFactor = 2
            If parser.GetNumChildren(nodeBooleanFactor) > 1 Then Exit Try
            nodeBooleanTerm = parser.GetChild(nodeBooleanFactor, 0)
            If parser.GetLabel(nodeBooleanTerm) <> "boolean_term" Then Exit Try
            If parser.GetNumChildren(nodeBooleanTerm) > 1 Then Exit Try
            nodeBooleanFactor = parser.GetChild(nodeBooleanTerm, 0)
            If parser.GetLabel(nodeBooleanFactor) <> "boolean_factor" Then Exit Try
            If parser.GetNumChildren(nodeBooleanFactor) > 1 Then Exit Try
            nodePredicate = parser.GetChild(nodeBooleanFactor, 0)
            If parser.GetLabel(nodePredicate) <> "predicate" Then Exit Try
            If parser.GetNumChildren(nodePredicate) > 1 Then Exit Try
            nodeCompPred = parser.GetChild(nodePredicate, 0)
            If parser.GetLabel(nodeCompPred) <> "comp_predicate" Then Exit Try
            ' The comparison must have exactly three children. Child 1 must be "=", and children
            ' 0 and 2 must each lead down to a column_ref.
            If parser.GetNumChildren(nodeCompPred) <> 3 Then Exit Try
            If parser.GetValue(parser.GetChild(nodeCompPred, 1)) <> "=" Then Exit Try
            nodeExp1 = parser.GetChild(nodeCompPred, 0)
            ' Each side descends a fixed number of first-child steps, and only the first of those
            ' levels is checked for extra children.
            nodeExp1 = parser.GetChild(nodeExp1, 0)
            If parser.GetNumChildren(nodeExp1) > 1 Then Exit Try
            nodeExp1 = parser.GetChild(nodeExp1, 0)
            nodeExp1 = parser.GetChild(nodeExp1, 0)
            nodeExp1 = parser.GetChild(nodeExp1, 0)
            If parser.GetLabel(nodeExp1) <> "column_ref" Then Exit Try

            nodeExp2 = parser.GetChild(nodeCompPred, 2)
            nodeExp2 = parser.GetChild(nodeExp2, 0)
            If parser.GetNumChildren(nodeExp2) > 1 Then Exit Try
            nodeExp2 = parser.GetChild(nodeExp2, 0)
            nodeExp2 = parser.GetChild(nodeExp2, 0)
            nodeExp2 = parser.GetChild(nodeExp2, 0)
            If parser.GetLabel(nodeExp2) <> "column_ref" Then Exit Try
            bIsSimple = True
        Catch ex As Exception
            VPConnector.DebugPrint("Error in clsFormatSql.parseJoinCondition", True)
            VPConnector.DebugPrint(ex.Message, True)
        End Try
        Return bIsSimple
    End Function
End Class
