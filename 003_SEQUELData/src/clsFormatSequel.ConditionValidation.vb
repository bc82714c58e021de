' Type-checks the condition parts of a parsed SQL statement: CASE expressions and search
' conditions. The code walks the shared `parser` tree by node index with GetChild and
' GetNextSibling, and hands each operand to validatescalar_exp to get an expType. It compares
' operand types with typeCheck, usually after ordering the pair so the larger enum value is passed
' first. validateCase_Spec calls validateSearch_Condition for each searched WHEN condition.
' Problems are appended to the shared `expMsg` array through addErrMsg, whose positions are
' shifted by `curErrorOffset`. The functions report failure to their callers by returning
' expType.expinvalid or False.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class clsFormatSequel
    Implements IFormatSql

    ''' <summary>
    ''' Matching is case-insensitive because the input is upper-cased first. The argument is passed
    ''' ByRef, but the function only reads it.
    ''' </summary>
    Private Function cvtToExpType(ByRef s As String) As expType

        Select Case UCase(s)
            Case "ANY"
                cvtToExpType = expType.expany
            Case "SPECIAL VALUE"
                cvtToExpType = expType.expspecialvalue
            Case "SMALLINT"
                cvtToExpType = expType.expsmallint
            Case "INTEGER"
                cvtToExpType = expType.expinteger
            Case "BIGINT"
                cvtToExpType = expType.expbigint
            Case "DECIMAL"
                cvtToExpType = expType.expdecimal
            Case "NUMERIC"
                cvtToExpType = expType.expnumeric
            Case "DOUBLE PRECISION"
                cvtToExpType = expType.expdouble
            Case "REAL"
                cvtToExpType = expType.expreal
            Case "CHARACTER"
                cvtToExpType = expType.expcharacter
            Case "CHARACTER VARYING"
                cvtToExpType = expType.expcharactervar
            Case "DATE"
                cvtToExpType = expType.expdate
            Case "TIME"
                cvtToExpType = expType.exptime
            Case "TIMESTAMP"
                cvtToExpType = expType.exptimestamp
            Case "DATALINK"
                cvtToExpType = expType.expdatalink
            Case "ROWID"
                cvtToExpType = expType.exprowid
            Case "SMALLINT LITERAL"
                cvtToExpType = expType.explitSmallInt
            Case "INTEGER LITERAL"
                cvtToExpType = expType.explitInteger
            Case "BIGINT LITERAL"
                cvtToExpType = expType.explitBigInt
            Case "DECIMAL LITERAL"
                cvtToExpType = expType.expLitDecimal
            Case "NUMERIC LITERAL"
                cvtToExpType = expType.expLitNumeric
            Case "DOUBLE PRECISION LITERAL"
                cvtToExpType = expType.expLitdouble
            Case "REAL LITERAL"
                cvtToExpType = expType.expliteral
            Case "CHARACTER LITERAL"
                cvtToExpType = expType.expLitCharacter
            Case "PARM"
                cvtToExpType = expType.expparm
            ' Any name not listed here, including an empty string, maps to expunknown rather than
            ' raising an error.
            Case Else
                cvtToExpType = expType.expunknown
        End Select
    End Function

    ''' <summary>
    ''' Returns the result type of a CASE expression, or expinvalid. reqType is ByRef: it starts as
    ''' the type the caller expects and is updated as each THEN and ELSE type is merged in, so the
    ''' caller sees the merged type too.
    ''' </summary>
    Private Function validateCase_Spec(ByVal curnode As Integer, ByRef reqType As expType) As expType

        Dim savnode, Tempnode As Integer
        Dim tag As String
        Dim retType, expr2Type As expType
        Dim msg As String
        ' The first child is the simple or searched CASE body. Its next sibling, if one exists, is
        ' the ELSE clause, which is saved here and checked after the Select.
        curnode = parser.GetChild(curnode, 0)
        savnode = parser.GetNextSibling(curnode)
        tag = parser.GetLabel(curnode)

        ' A label other than these two skips straight to the ELSE check and returns reqType
        ' unchanged by the body.
        Select Case tag
            Case "simple_case"

                'get the test expression
                curnode = parser.GetChild(curnode, 0)
                Dim testexp As Integer = parser.GetChild(curnode, 0)
                validateCase_Spec = validatescalar_exp(testexp, expType.expunknown, "", "", False)
                If validateCase_Spec = expType.expinvalid Then
                    'dump out of here?
                    Return (expType.expinvalid)
                Else
                    ' Literal types are normalised before comparison, so that each WHEN value is
                    ' checked against the converted test type.
                    validateCase_Spec = convertLiterals(validateCase_Spec)
                End If

                'cycle through all of the when's 
                curnode = parser.GetNextSibling(curnode)
                ' Each sibling after the test expression is one WHEN clause. Its first child holds
                ' the WHEN value, and that child's next sibling holds the THEN result.
                Do While curnode > 0
                    Tempnode = parser.GetChild(curnode, 0)
                    Dim whenexp As Integer = parser.GetChild(Tempnode, 0) 'should be a SCALAR_EXP
                    expr2Type = validatescalar_exp(whenexp, expType.expunknown, "", "", False)
                    If expr2Type = expType.expinvalid Then
                        'dump out of here
                        Return (expType.expinvalid)
                    Else
                        'all of the tests need to be the same type
                        If validateCase_Spec = expType.expunknown Then
                            validateCase_Spec = expr2Type
                        ElseIf Not typeCheck(validateCase_Spec, expr2Type, msg) Then
                            addErrMsg(parser.GetChild(Tempnode, 0), "All case test types must be the same.")
                            Return (expType.expinvalid)
                        End If
                    End If

                    'now get the return_exp
                    Tempnode = parser.GetNextSibling(Tempnode)
                    Tempnode = parser.GetChild(Tempnode, 0)
                    ' The THEN result sits two levels down: the sibling after the WHEN node, then
                    ' its first child, then that child's first child.
                    expr2Type = validatescalar_exp(parser.GetChild(Tempnode, 0), expType.expunknown, "", "", False)
                    If expr2Type = expType.expinvalid Then
                        'dump out of here
                        addErrMsg(parser.GetChild(Tempnode, 0), "Return types must be the same.")
                        Return (expType.expinvalid)
                    Else
                        expr2Type = convertLiterals(expr2Type)
                        ' The first THEN type seen, or any THEN type when the caller passed
                        ' expany, becomes the running result type.
                        If reqType = expType.expunknown Or reqType = expType.expany Then
                            reqType = expr2Type
                        Else
                            ' The pair is swapped so reqType holds the larger enum value and
                            ' typeCheck gets (larger, smaller). For example, a running value of 4
                            ' and a new value of 7 leave reqType at 7 and check (7, 4).
                            If expr2Type > reqType Then
                                retType = expr2Type
                                expr2Type = reqType
                                reqType = retType
                            End If
                            If Not typeCheck(reqType, expr2Type, msg) Then
                                addErrMsg(parser.GetChild(Tempnode, 0), "Return types must be the same.")
                                Return (expType.expinvalid)
                            End If
                        End If
                    End If
                    'next when
                    curnode = parser.GetNextSibling(curnode)
                Loop
            ' Each child of the searched body is a WHEN clause. Its first child is the search
            ' condition and that child's next sibling holds the THEN result.
            Case "searched_case"
                'get the test expression
                curnode = parser.GetChild(curnode, 0)
                ' The loop ends when GetNextSibling returns 0 or less, which is the end marker the
                ' loops here rely on.
                Do While curnode > 0
                    Tempnode = parser.GetChild(curnode, 0)
                    'validate the search condition
                    If Not validateSearch_Condition(Tempnode) Then
                        ' validateSearch_Condition records its own errors, so none is added here.
                        Return (expType.expinvalid)
                    End If
                    'next jump to the return exp
                    Tempnode = parser.GetNextSibling(Tempnode)
                    Tempnode = parser.GetChild(Tempnode, 0)
                    ' A THEN NULL carries no type of its own and is treated as expunknown.
                    If parser.GetValue(Tempnode) = "null" Then
                        expr2Type = expType.expunknown
                    Else
                        expr2Type = convertLiterals(validatescalar_exp(parser.GetChild(Tempnode, 0), expType.expunknown, "", "", False))
                    End If
                    If expr2Type = expType.expinvalid Then
                        'dump out of here
                        addErrMsg(parser.GetChild(Tempnode, 0), "Return types must be the same.")
                        Return (expType.expinvalid)
                    Else
                        ' The rule for merging searched-case THEN types into reqType is the same
                        ' one used for simple CASE.
                        If reqType = expType.expunknown Or reqType = expType.expany Then
                            reqType = expr2Type
                        Else
                            If expr2Type > reqType Then
                                retType = expr2Type
                                expr2Type = reqType
                                reqType = retType
                            End If
                            If Not typeCheck(reqType, expr2Type, msg) Then
                                addErrMsg(parser.GetChild(Tempnode, 0), "All return types must be the same.")
                                Return (expType.expinvalid)
                            End If
                        End If
                    End If
                    ' Advances to the next WHEN clause of the searched case.
                    curnode = parser.GetNextSibling(curnode)
                Loop
        End Select

        'finally if there is an else clause, check it - y types are unknown and just adopt what we have
        If savnode > 0 Then
            ' The ELSE value is two levels below the saved node. A null_tag there is given
            ' expunknown; otherwise the scalar expression is one level further down.
            savnode = parser.GetChild(savnode, 0)
            savnode = parser.GetChild(savnode, 0)
            'check for the null_tag here

            If StrComp(parser.GetLabel(savnode), "null_tag", vbTextCompare) = 0 Then
                expr2Type = expType.expunknown
            Else
                ' After this step savnode points at the scalar expression itself, so error
                ' messages below are placed on it.
                savnode = parser.GetChild(savnode, 0)
                expr2Type = validatescalar_exp(savnode, expType.expunknown, "", "", False)
            End If
            If expr2Type = expType.expinvalid Then
                'dump out of here
                addErrMsg(savnode, "All return types must be the same.")
                Return (expType.expinvalid)
            Else
                expr2Type = convertLiterals(expr2Type)
                ' The ELSE type is merged into reqType without first adopting it when reqType is
                ' unknown. It is ordered larger-first and then passed to typeCheck.
                If expr2Type > reqType Then
                    ' Tempnode, an Integer, serves as the swap holder here. The enum value passes
                    ' through it unchanged.
                    Tempnode = expr2Type
                    expr2Type = reqType
                    reqType = Tempnode
                End If
                If Not typeCheck(reqType, expr2Type, msg) Then
                    addErrMsg(savnode, "Return types must be the same.")
                    Return (expType.expinvalid)
                End If
            End If
        End If

        ' On success the merged THEN/ELSE type is returned, the same value left in the caller's
        ' reqType.
        validateCase_Spec = reqType
    End Function

    ''' <summary>
    ''' Returns True when every predicate in the condition passes its type checks, and False
    ''' otherwise. Errors are recorded along the way.
    ''' </summary>
    Private Function validateSearch_Condition(ByVal curnode As Integer) As Boolean

        Dim msg As String
        ' With errors resumed, a runtime error inside this function moves on to the next statement
        ' instead of leaving. The function then reaches Return True unless an explicit Return or
        ' Exit Function was hit first.
        On Error Resume Next
        Dim Termnode As Integer
        ' Only children labelled boolean_term are examined. Inside each, only children labelled
        ' boolean_factor are examined, and any other sibling is passed over.
        Termnode = parser.GetChild(curnode, 0)
        Do While Termnode > 0

            'should be a boolean_term
            If parser.GetLabel(Termnode) = "boolean_term" Then
                'should be a boolean factor
                Dim Subnode As Integer
                Subnode = parser.GetChild(Termnode, 0)
                Do While Subnode > 0

                    ' Locals declared inside a loop body keep their values from one iteration to
                    ' the next in VB. The three strings are reset below, but the expType variables
                    ' are not.
                    Dim expr1, expr2, expr3 As String
                    Dim exp1Type, exp2Type, exp3Type As expType
                    Dim nexp As Integer

                    'get the data type of the test expressions

                    expr1 = ""
                    expr2 = ""
                    expr3 = ""
                    ' curnode, a ByVal copy, is reused to step from the factor down two
                    ' first-child levels to the predicate node.
                    If parser.GetLabel(Subnode) = "boolean_factor" Then
                        curnode = parser.GetChild(Subnode, 0)
                        'this should be a boolean test
                        curnode = parser.GetChild(curnode, 0)
                        Select Case parser.GetLabel(curnode)
                            Case "between_predicate"
                                Dim tempnode As Integer
                                ' BETWEEN layout: the tested expression, an optional not_tag, then
                                ' the lower and upper bound expressions as siblings.
                                tempnode = parser.GetChild(curnode, 0) '1st scalar_exp
                                exp1Type = validatescalar_exp(tempnode, expType.expunknown, expr1, "", False)
                                'numeric data types can all be compared
                                If exp1Type >= expType.expsmallint And exp1Type <= expType.expreal Then exp1Type = expType.expdouble

                                'then check for the not_tag
                                tempnode = parser.GetNextSibling(tempnode)
                                ' The not_tag is skipped because it does not affect type checking.
                                If StrComp(parser.GetLabel(tempnode), "not_tag", vbTextCompare) = 0 Then
                                    tempnode = parser.GetNextSibling(tempnode)
                                End If

                                'next scalar_exp
                                exp2Type = validatescalar_exp(tempnode, exp1Type, expr2, "", False)
                                'numeric data types can all be compared
                                If exp2Type >= expType.expsmallint And exp2Type <= expType.expreal Then exp2Type = expType.expdouble
                                ' When the tested expression's type is unknown but the lower
                                ' bound's type is known, the tested expression adopts it, and that
                                ' type is then required of the upper bound.
                                If exp1Type = expType.expunknown Then
                                    If exp2Type = expType.expunknown Then
                                        'maybe they both need to be parms
                                        Dim pnode As Integer 'save for errors
                                        If lenb(expr1) > 0 And lenb(expr2) > 0 Then
                                            'make both 1 & 2 unknown
                                        End If
                                    Else
                                        exp1Type = exp2Type
                                    End If
                                End If
                                tempnode = parser.GetNextSibling(tempnode)
                                ' The upper bound is validated against exp1Type. Apart from the
                                ' expected type passed to validatescalar_exp, no typeCheck is made
                                ' between the three operands here.
                                exp3Type = validatescalar_exp(tempnode, exp1Type, expr3, "", False)
                                If exp3Type = expType.expunknown Then
                                    If exp2Type = expType.expunknown Then
                                        If lenb(expr2) > 0 And lenb(expr3) > 0 Then
                                            'make sure that we can compare these two
                                        Else
                                        End If
                                    Else
                                    End If
                                End If

                                ' BETWEEN fails only if at least one operand comes back invalid.
                                If exp1Type = expType.expinvalid Or exp2Type = expType.expinvalid Or exp3Type = expType.expinvalid Then
                                    Return (False)
                                End If
                            Case "comp_predicate"
                                ' The left side is always validated with no expected type. Its
                                ' text comes back in expr1.
                                exp1Type = validatescalar_exp(parser.GetChild(curnode, 0), expType.expunknown, expr1, "", False)
                                ' Child 2 is the right-hand side. Only a scalar_exp there is
                                ' type-checked; null_tag and subquery only need a valid left
                                ' side.
                                Select Case parser.GetLabel(parser.GetChild(curnode, 2))
                                    'if this is a scalar_exp, then there is nothing we can really do
                                    'unless this is from a JOIN using ON and we have COLUMNS...not yet
                                    Case "scalar_exp"
                                        'validate exp2 here....
                                        exp2Type = validatescalar_exp(parser.GetChild(curnode, 2), expType.expunknown, expr2, "", False)
                                        ' An unknown left side takes the right side's type, so the
                                        ' comparison below checks the right side against its own
                                        ' type.
                                        If exp1Type = expType.expunknown Then
                                            If exp2Type = expType.expunknown Then
                                                'maybe they both need to be parms
                                                Dim pnode As Integer 'save for errors
                                                If lenb(expr1) > 0 And lenb(expr2) > 0 Then
                                                Else
                                                    'make both 1 & 2 unknown
                                                End If
                                            Else
                                                exp1Type = exp2Type
                                            End If
                                        End If
                                        If exp1Type = expType.expinvalid Or exp2Type = expType.expinvalid Then
                                            Return (False)
                                        End If
                                        'And for the <, >, <= and >= operators we need numeric types
                                        'For all we need compatible types
                                        If exp2Type > exp1Type Then
                                            exp3Type = exp1Type
                                            exp1Type = exp2Type
                                            exp2Type = exp3Type
                                        End If
                                        ' Together with the swap above, this passes the larger
                                        ' enum value first. For example, a left side of 2 and a
                                        ' right side of 6 check (6, 2).
                                        If Not typeCheck(exp1Type, exp2Type, msg) Then
                                            addErrMsg(parser.GetChild(curnode, 2), "Comparison data types must be the same.")
                                            Return (False)
                                        End If
                                    ' Any other right-side label falls through with no check, and
                                    ' the predicate counts as valid.
                                    Case "null_tag", "subquery"
                                        If exp1Type = expType.expinvalid Then
                                            Return (False)
                                        End If
                                End Select
                            ' Only the left expression is checked. The quantified subquery is not
                            ' type-checked here.
                            Case "quantified_comp_predicate"
                                'After this the next thing should be a subquery
                                exp1Type = validatescalar_exp(parser.GetChild(curnode, 0), expType.expunknown, expr1, "", False)
                                If exp1Type = expType.expinvalid Then
                                    Return (False)
                                End If
                            ' The value list or subquery is child 1 when the predicate has two
                            ' children, and child 2 for any other count.
                            Case "in_predicate"
                                'check that the scalar exp is the same as the select expressions
                                exp1Type = validatescalar_exp(parser.GetChild(curnode, 0), expType.expunknown, expr1, "", False)
                                If exp1Type = expType.expinvalid Then
                                    Return (False)
                                End If
                                If parser.GetNumChildren(curnode) = 2 Then
                                    nexp = parser.GetChild(curnode, 1) 'should be subquery
                                Else
                                    nexp = parser.GetChild(curnode, 2) 'should be subquery
                                End If
                                ' The first child of that node decides the form. A subquery is
                                ' accepted without checks, and a scalar_exp starts a list of
                                ' sibling expressions.
                                nexp = parser.GetChild(nexp, 0)
                                Select Case parser.GetLabel(nexp)
                                    Case "subquery"
                                    Case "scalar_exp"
                                        Do While nexp > 0
                                            ' Each list item is validated with the left side's
                                            ' type as the expected type.
                                            exp2Type = validatescalar_exp(nexp, exp1Type, expr2, "", False)
                                            If exp2Type = expType.expinvalid Then
                                                Return (False)
                                            Else
                                                'check for a non-null expr2 not starting with '&'
                                                If lenb(expr2) > 0 And Left(expr2, 1) <> "&" Then
                                                    ' When an item returns non-empty text that does not
                                                    ' begin with "&", it is rejected. Exit Function then
                                                    ' returns the Boolean default, False.
                                                    addErrMsg(nexp, "This can't be a View field.") 'view field?
                                                    Exit Function
                                                End If
                                            End If
                                            'otherwise check it against 1
                                            'next
                                            nexp = parser.GetNextSibling(nexp)
                                        Loop
                                        'and we need to check that something has to be compared to something unless all of them are parms
                                        If exp1Type = expType.expunknown Then
                                            'we are here
                                        End If
                                End Select
                            Case "like_predicate"
                                ' Both LIKE operands are found three first-child levels below
                                ' their child node.
                                nexp = parser.GetChild(parser.GetChild(parser.GetChild(curnode, 0), 0), 0)
                                'nexp can be any data type?
                                exp1Type = validatescalar_exp(nexp, expType.expcharacter, expr1, "", False)
                                ' Only unknown, character and varying character types are accepted
                                ' on the left. An invalid result also falls into Case Else, so it
                                ' gets this LIKE message as well.
                                Select Case exp1Type
                                    Case expType.expunknown
                                    Case expType.expcharacter
                                    Case expType.expcharactervar
                                    Case Else
                                        addErrMsg(nexp, "The LIKE function requires a character field or expression on the left side.")
                                        Return (False)
                                End Select
                                ' The pattern is child 1 when there are two children, and child 2
                                ' for any other count.
                                If parser.GetNumChildren(curnode) = 2 Then
                                    nexp = parser.GetChild(parser.GetChild(parser.GetChild(curnode, 1), 0), 0)
                                Else
                                    nexp = parser.GetChild(parser.GetChild(parser.GetChild(curnode, 2), 0), 0)
                                End If
                                ' The pattern is validated with a character expected type, but its
                                ' resulting type is not restricted beyond being valid.
                                exp2Type = validatescalar_exp(nexp, expType.expcharacter, "", "", False)
                                'here there is no necessary type/data match
                                If exp1Type = expType.expinvalid Or exp2Type = expType.expinvalid Then
                                    Return (False)
                                End If
                            Case "contains_predicate"
                                ' Unlike LIKE, the CONTAINS left operand is the predicate's first
                                ' child itself, with no extra levels.
                                nexp = parser.GetChild(curnode, 0)
                                'nexp can be any data type?
                                exp1Type = validatescalar_exp(nexp, expType.expcharacter, expr1, "", False)
                                Select Case exp1Type
                                    Case expType.expunknown
                                    Case expType.expcharacter
                                    Case expType.expcharactervar
                                    Case Else
                                        addErrMsg(nexp, "The CONTAINS function requires a character field or expression on the left side.")
                                        Return (False)
                                End Select
                                'Is the right side an expression
                                nexp = parser.GetChild(curnode, 1)
                                ' Only a scalar_exp right side is validated. Otherwise exp2Type
                                ' keeps whatever it held from earlier in the loop.
                                If parser.GetLabel(nexp) = "scalar_exp" Then

                                    exp2Type = validatescalar_exp(nexp, expType.expcharacter, expr2, "", False)
                                End If
                                'here there is no necessary type/data match
                                If exp1Type = expType.expinvalid Or exp2Type = expType.expinvalid Then
                                    Return (False)
                                End If
                            ' Any type may be tested for NULL, so character is tried first as the
                            ' expected type, and date second on failure.
                            Case "null_predicate"
                                'same compliment of data types are not required here
                                nexp = parser.GetChild(curnode, 0)
                                'nexp can be any data type?
                                exp1Type = validatescalar_exp(nexp, expType.expcharacter, expr1, "", False)
                                'and of course PARM is not supported here either
                                If exp1Type = expType.expinvalid Then
                                    ' The predicate fails only when both the character and the
                                    ' date attempts return invalid.
                                    exp1Type = validatescalar_exp(nexp, expType.expdate, expr1, "", False)
                                    If exp1Type = expType.expinvalid Then
                                        Return (False)
                                    End If
                                End If
                            ' EXISTS predicates are accepted without any check.
                            Case "exists_predicate"

                        End Select
                    End If
                    ' Moves to the next factor inside the current boolean_term.
                    Subnode = parser.GetNextSibling(Subnode)
                Loop
            End If
            ' Moves to the next child of the search condition.
            Termnode = parser.GetNextSibling(Termnode)
        Loop
        ' Reached when no predicate returned False.
        Return (True)
    End Function

    ''' <summary>
    ''' Appends one error record for the text span of a parse node to the shared expMsg array. Msg
    ''' is passed ByRef but only read.
    ''' </summary>
    Private Sub addErrMsg(ByVal curnode As Integer, ByRef Msg As String)

        Dim S As String
        Dim errStart As Short
        Dim errLen As Short
        Dim nextErr As Short

        ' get next null element in error array...start at 1
        nextErr = UBound(expMsg) + 1
        ' Each call grows the array by one slot, keeping earlier records. For example, with an
        ' upper bound of 2 the new record goes into index 3.
        ReDim Preserve expMsg(nextErr)
        ' The node's position is shifted by curErrorOffset, so the stored start is measured from
        ' the place the shared offset describes. It must fit in a Short.
        errStart = parser.GetValuePos(curnode) + curErrorOffset

        ' The length is the size of the node's value text. It is also held as a Short.
        errLen = parser.GetValueSize(curnode)
        ' Record layout: "E", the start, the length and the message, separated by tabs, followed
        ' by two trailing tabs.
        expMsg(nextErr) = "E" & vbTab & errStart & vbTab & errLen & vbTab & Msg & vbTab & vbTab
    End Sub

End Class
