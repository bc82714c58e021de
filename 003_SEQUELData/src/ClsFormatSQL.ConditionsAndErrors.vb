' Type-checks parsed SQL search conditions and CASE expressions, and collects the resulting error
' messages for each clause. cvtToExpType maps type names to expType values. validateCase_Spec and
' validateSearch_Condition walk parser nodes by child and sibling index, call validatescalar_exp
' on operands and compare the returned types with typeCheck. Problems found here go through
' addErrMsg into the shared expMsg array, with each position shifted by curErrorOffset.
' saveClauseErrors then merges the parser's own errors with expMsg into
' clauseArr(curClause).Errors, so it must run after validation of the current clause. All of this
' compiles only when FORMATTER is not defined.
#If Not FORMATTER Then
#Region "Local Variables"
Option Strict Off
Option Explicit On
Imports Sequel_Timer
Imports System.Internal.Interop
Imports System.Windows
Imports System.Web
Imports System.Math
Imports Sequel.JSON

Partial Friend Class ClsFormatSQL

#End Region


#Region "Expression validators"
    ''' <summary>
    ''' Maps a type name to its expType value. The name is upper-cased first, so matching ignores
    ''' case, but spacing must be exact: "double precision" matches, while "DOUBLE  PRECISION" with
    ''' two spaces falls to expunknown, as does any other unlisted text. The ByRef argument is only
    ''' read.
    ''' </summary>
    Private Function cvtToExpType(ByRef s As String) As expType

        Select Case UCase(s)
            Case "ANY"
                Return expType.expany
            Case "SMALLINT"
                Return expType.expsmallint
            Case "INTEGER"
                Return expType.expinteger
            Case "BIGINT"
                Return expType.expbigint
            Case "NUMERIC"
                Return expType.expnumeric
            Case "DECIMAL"
                Return expType.expdecimal
            Case "DOUBLE PRECISION"
                Return expType.expdouble
            Case "REAL"
                Return expType.expreal
            Case "CHARACTER"
                Return expType.expcharacter
            Case "CHARACTER VARYING"
                Return expType.expcharactervar
            Case "DATE"
                Return expType.expdate
            Case "TIME"
                Return expType.exptime
            Case "TIMESTAMP"
                Return expType.exptimestamp
            Case "SPECIAL VALUE"
                Return expType.expspecialvalue
            Case "DATALINK"
                Return expType.expdatalink
            Case "ROWID"
                Return expType.exprowid
            Case "SMALLINT LITERAL"
                Return expType.explitSmallInt
            Case "INTEGER LITERAL"
                Return expType.explitInteger
            Case "BIGINT LITERAL"
                Return expType.explitBigInt
            Case "DECIMAL LITERAL"
                Return expType.expLitDecimal
            Case "NUMERIC LITERAL"
                Return expType.expLitNumeric
            Case "DOUBLE PRECISION LITERAL"
                Return expType.expLitdouble
            Case "REAL LITERAL"
                Return expType.expliteral
            Case "CHARACTER LITERAL"
                Return expType.expLitCharacter
            Case "PARM"
                Return expType.expparm
            Case Else
                Return expType.expunknown
        End Select
    End Function
#End Region

#Region "Show functions"
    ''' <summary>
    ''' Works out the result type of a CASE node, or returns expinvalid after an error. The node's
    ''' first child is the simple_case or searched_case branch, and that child's next sibling, if
    ''' any, is the ELSE part. reqType is ByRef, so the type merged here is also written back to the
    ''' caller's variable.
    ''' </summary>
    Private Function validateCase_Spec(ByVal curnode As Integer, ByRef reqType As expType) As expType
        Dim tempType As expType
        Dim curType As expType
        Dim swapType As expType
        Dim msg As String
        Dim prevChild As Integer
        Dim elseChild As Integer
        Dim caseOp As String

        ' The sibling must be read from this first child before curnode moves deeper, because it
        ' is the only link to the ELSE part.
        curnode = parser.getChild(curnode, 0)
        elseChild = parser.getNextSibling(curnode)
        caseOp = parser.getLabel(curnode)
        Select Case caseOp
            Case "simple_case"
                curnode = parser.getChild(curnode, 0)
                prevChild = parser.getChild(curnode, 0)
                ' The operand of a simple CASE is taken as the first grandchild. Its type becomes
                ' the type that every WHEN test below is checked against.
                curType = validatescalar_exp(prevChild, expType.expunknown, "", "", False)
                If curType = expType.expinvalid Then
                    'Invalid child, preproccess error
                    Return expType.expinvalid
                End If
                curType = convertLiterals(curType)
                curnode = parser.getNextSibling(curnode)
                ' Each remaining sibling is one WHEN clause: its first child holds the test value,
                ' and that child's next sibling holds the result.
                Do While curnode > 0
                    prevChild = parser.getChild(curnode, 0)
                    tempType = validatescalar_exp(parser.getChild(prevChild, 0), expType.expunknown, "", "", False)
                    If tempType = expType.expinvalid Then
                        'Invalid child, preproccess error
                        Return expType.expinvalid
                    End If
                    ' An operand of unknown type takes its type from the first WHEN test, and
                    ' later tests are then checked against that type.
                    If curType = expType.expunknown Then
                        curType = tempType
                    Else
                        If Not typeCheck(curType, tempType, msg) Then
                            addErrMsg(parser.getChild(prevChild, 0), "All case test types must be the same.")
                            Return expType.expinvalid
                        End If
                    End If
                    prevChild = parser.getNextSibling(prevChild)
                    prevChild = parser.getChild(prevChild, 0)
                    tempType = validatescalar_exp(parser.getChild(prevChild, 0), expType.expunknown, "", "", False)
                    If tempType = expType.expinvalid Then
                        'Invalid child, preproccess error
                        addErrMsg(parser.getChild(prevChild, 0), "Return types must be the same.")
                        Return expType.expinvalid
                    End If
                    tempType = convertLiterals(tempType)

                    ' The first THEN result sets the CASE type when the caller asked for nothing
                    ' specific (unknown or any).
                    If reqType = expType.expunknown Or reqType = expType.expany Then
                        reqType = tempType
                    Else
                        ' Swapping keeps the larger enum value in reqType, so typeCheck always
                        ' gets the larger type first. The CASE type therefore rises to the
                        ' highest-valued result type seen; for example, if the first result has a
                        ' lower enum value than the second, reqType ends holding the second.
                        If tempType > reqType Then
                            swapType = tempType
                            tempType = reqType
                            reqType = swapType
                        End If
                        If Not typeCheck(reqType, tempType, msg) Then
                            addErrMsg(parser.getChild(prevChild, 0), "Return types must be the same.")
                            Return expType.expinvalid
                        End If
                    End If
                    curnode = parser.getNextSibling(curnode)
                Loop

            Case "searched_case"

                curnode = parser.getChild(curnode, 0)
                ' In a searched CASE each sibling is a WHEN clause whose first child is a full
                ' search condition, validated by the function below; its next sibling holds the
                ' THEN result.
                Do While curnode > 0
                    prevChild = parser.getChild(curnode, 0)
                    If Not validateSearch_Condition(prevChild) Then
                        Return expType.expinvalid
                    End If
                    prevChild = parser.getNextSibling(prevChild)
                    prevChild = parser.getChild(prevChild, 0)
                    ' A THEN NULL result counts as unknown, so it is accepted and leaves reqType
                    ' to be set by a later branch.
                    If parser.getValue(prevChild) = "null" Then
                        tempType = expType.expunknown
                    Else
                        tempType = convertLiterals(validatescalar_exp(parser.getChild(prevChild, 0), expType.expunknown, "", "", False))
                    End If
                    If tempType = expType.expinvalid Then
                        'Invalid child, preproccess error
                        addErrMsg(parser.getChild(prevChild, 0), "Return types must be the same.")
                        Return expType.expinvalid
                    End If
                    If reqType = expType.expunknown Or reqType = expType.expany Then
                        reqType = tempType
                    Else
                        If tempType > reqType Then
                            swapType = tempType
                            tempType = reqType
                            reqType = swapType
                        End If
                        If Not typeCheck(reqType, tempType, msg) Then
                            addErrMsg(parser.getChild(prevChild, 0), "All return types must be the same.")
                            Return expType.expinvalid
                        End If
                    End If
                    curnode = parser.getNextSibling(curnode)
                Loop


        End Select

        ' The ELSE node is reached two levels down. A null_tag there counts as unknown, and any
        ' other value needs one more level to reach its scalar expression.
        If elseChild > 0 Then
            elseChild = parser.getChild(elseChild, 0)
            elseChild = parser.getChild(elseChild, 0)
            If StrComp(parser.getLabel(elseChild), "null_tag", CompareMethod.Text) = 0 Then
                tempType = expType.expunknown
            Else
                elseChild = parser.getChild(elseChild, 0)
                tempType = validatescalar_exp(elseChild, expType.expunknown, "", "", False)
            End If
            If tempType = expType.expinvalid Then
                'Invalid child, preproccess error
                addErrMsg(elseChild, "All return types must be the same.")
                Return expType.expinvalid
            End If
            tempType = convertLiterals(tempType)
            ' The ELSE type goes through the same swap and typeCheck as the THEN results, but it
            ' never replaces an unknown reqType outright; it can only take reqType's place through
            ' the swap.
            If tempType > reqType Then
                swapType = tempType
                tempType = reqType
                reqType = swapType
            End If
            If Not typeCheck(reqType, tempType, msg) Then
                addErrMsg(elseChild, "Return types must be the same.")
                Return expType.expinvalid
            End If
        End If

        validateCase_Spec = reqType



    End Function
    ''' <summary>
    ''' Returns True when every predicate in a search condition passes its type checks, and False
    ''' after the first one that fails. Only boolean_term children, and within them only
    ''' boolean_factor children, are examined; each predicate sits two levels below its factor.
    ''' </summary>
    Private Function validateSearch_Condition(ByVal curnode As Integer) As Boolean
        'could be a function
        'could also start with a NOT
        Dim tempType As expType
        Dim tempType2 As expType
        Dim tempType3 As expType
        Dim msg As String
        Dim swapType As expType
        Dim iCond As Integer


        ' With this in force, a runtime error in any statement below continues with the next
        ' statement instead of leaving the function.
        On Error Resume Next

        iCond = parser.getChild(curnode, 0)
        Do While iCond > 0
            If StrComp(parser.getLabel(iCond), "boolean_term") = 0 Then
                Dim iTerm As Integer
                iTerm = parser.getChild(iCond, 0)
                Do While iTerm > 0
                    Dim curTerm As Integer
                    Dim sCurvalue As String
                    Dim sTargvalue As String
                    Dim svalue As String
                    sCurvalue = ""
                    sTargvalue = ""
                    svalue = ""

                    ' Labels other than boolean_factor, such as connectives between factors, are
                    ' skipped.
                    If StrComp(parser.getLabel(iTerm), "boolean_factor") = 0 Then
                        curTerm = parser.getChild(iTerm, 0)
                        curnode = parser.getChild(curTerm, 0)
                        Select Case parser.getLabel(curnode)
                            ' A BETWEEN node holds the tested value, an optional not_tag, then the
                            ' low and high bounds in that order.
                            Case "between_predicate"
                                curTerm = parser.getChild(curnode, 0)
                                tempType = validatescalar_exp(curTerm, expType.expunknown, sCurvalue, "", False)
                                ' Every type whose enum value lies between expbigint and
                                ' expLitdouble inclusive is widened to expdouble, so numeric kinds
                                ' of differing width compare as one.
                                If tempType >= expType.expbigint And tempType <= expType.expLitdouble Then 'to allow string literals
                                    tempType = expType.expdouble
                                End If
                                curTerm = parser.getNextSibling(curTerm)
                                If StrComp(parser.getLabel(curTerm), "not_tag", CompareMethod.Text) = 0 Then
                                    curTerm = parser.getNextSibling(curTerm)
                                End If

                                ' The low bound is validated against the tested value's type,
                                ' which lets validatescalar_exp enforce it.
                                tempType2 = validatescalar_exp(curTerm, tempType, sTargvalue, "", False)
                                If tempType2 >= expType.expbigint And tempType2 <= expType.expLitdouble Then 'to allow string literals
                                    tempType2 = expType.expdouble 'to allow string literals
                                End If

                                ' When the tested value's type is unknown, the low bound's type
                                ' takes its place, so the high bound below is still checked
                                ' against a concrete type.
                                If tempType = expType.expunknown Then
                                    If tempType2 <> expType.expunknown Then
                                        tempType = tempType2
                                    End If
                                End If

                                curTerm = parser.getNextSibling(curTerm)
                                tempType3 = validatescalar_exp(curTerm, tempType, svalue, "", False)

                                ' BETWEEN fails only when one of its three parts is invalid; no
                                ' typeCheck is made between them here.
                                If tempType = expType.expinvalid Or tempType2 = expType.expinvalid Or tempType3 = expType.expinvalid Then
                                    'Invalid child, preproccess error
                                    validateSearch_Condition = False
                                    Exit Function
                                End If

                            Case "comp_predicate"
                                tempType = validatescalar_exp(parser.getChild(curnode, 0), expType.expunknown, sCurvalue, "", False)
                                ' Child 1 is taken as the operator, so the right-hand side is
                                ' child 2. Only a scalar right side is type-checked; null and
                                ' subquery sides only need a valid left side.
                                Select Case parser.getLabel(parser.getChild(curnode, 2))
                                    Case "scalar_exp"
                                        tempType2 = validatescalar_exp(parser.getChild(curnode, 2), expType.expunknown, sTargvalue, "", False)

                                        If tempType = expType.expunknown Then
                                            If tempType2 <> expType.expunknown Then
                                                tempType = tempType2
                                            End If
                                        End If

                                        If tempType = expType.expinvalid Or tempType2 = expType.expinvalid Then
                                            'Invalid child, preproccess error
                                            validateSearch_Condition = False
                                            Exit Function
                                        End If

                                        ' The swap hands typeCheck the larger enum value first,
                                        ' the same order used in the CASE checks above.
                                        If tempType2 > tempType Then
                                            swapType = tempType
                                            tempType = tempType2
                                            tempType2 = swapType
                                        End If

                                        If Not typeCheck(tempType, tempType2, msg) Then
                                            addErrMsg(parser.getChild(curnode, 2), "Comparison data types must be the same.")
                                            validateSearch_Condition = False
                                            Exit Function
                                        End If
                                    Case "null_tag", "subquery"
                                        If tempType = expType.expinvalid Then
                                            'Invalid child, preproccess error
                                            validateSearch_Condition = False
                                            Exit Function
                                        End If
                                End Select

                            ' Only the left operand of a quantified comparison is validated; the
                            ' quantifier and its subquery are not checked.
                            Case "quantified_comp_predicate"

                                tempType = validatescalar_exp(parser.getChild(curnode, 0), expType.expunknown, sCurvalue, "", False)
                                If tempType = expType.expinvalid Then
                                    'Invalid child, preproccess error
                                    validateSearch_Condition = False
                                    Exit Function
                                End If


                            ' IN validates the left side first, because its type is then required
                            ' of every list item.
                            Case "in_predicate"
                                tempType = validatescalar_exp(parser.getChild(curnode, 0), expType.expunknown, sCurvalue, "", False)
                                If tempType = expType.expinvalid Then
                                    'Invalid child, preproccess error
                                    validateSearch_Condition = False
                                    Exit Function
                                End If


                                ' With two children the value list is child 1; with three it is
                                ' child 2.
                                If parser.getNumChildren(curnode) = 2 Then
                                    curTerm = parser.getChild(curnode, 1)
                                Else
                                    curTerm = parser.getChild(curnode, 2)

                                End If

                                curTerm = parser.getChild(curTerm, 0)
                                ' A subquery list passes unchecked, while a scalar list has each
                                ' sibling item validated in turn.
                                Select Case parser.getLabel(curTerm)
                                    Case "subquery"
                                    Case "scalar_exp"
                                        Do While curTerm > 0
                                            tempType2 = validatescalar_exp(curTerm, tempType, sTargvalue, "", False)
                                            If tempType2 = expType.expinvalid Then
                                                'Invalid child, preproccess error
                                                validateSearch_Condition = False
                                                Exit Function
                                            End If
                                            ' When the value text for an item is non-empty and
                                            ' does not begin with "&", an error is reported. The
                                            ' function then leaves without setting its result, so
                                            ' it returns the Boolean default, False.
                                            If Len(sTargvalue) > 0 And Left(sTargvalue, 1) <> "&" Then
                                                'This is not a view field. Report an error
                                                addErrMsg(curTerm, "This can't be a View field.")
                                                Exit Function
                                            End If
                                            curTerm = parser.getNextSibling(curTerm)
                                        Loop
                                End Select


                            ' LIKE passes when the left side is character or character varying. An
                            ' invalid left side also passes this check, since its error is already
                            ' recorded, but it still fails below.
                            Case "like_predicate"
                                'make sure left side is character
                                'if arithmetic, its character or date
                                curTerm = parser.getChild(parser.getChild(parser.getChild(curnode, 0), 0), 0)
                                tempType = validatescalar_exp(curTerm, expType.expcharacter, sCurvalue, "", False)
                                If tempType = expType.expinvalid Or tempType = expType.expcharacter Or tempType = expType.expcharactervar Then
                                Else
                                    addErrMsg(curTerm, "The LIKE function requires a character field or expression on the left side.")
                                    validateSearch_Condition = False
                                    Exit Function
                                End If
                                ' As with IN, the pattern is in child 1 of a two-child node and in
                                ' child 2 of a three-child node, again three levels down.
                                If parser.getNumChildren(curnode) = 2 Then
                                    curTerm = parser.getChild(parser.getChild(parser.getChild(curnode, 1), 0), 0)
                                Else
                                    curTerm = parser.getChild(parser.getChild(parser.getChild(curnode, 2), 0), 0)
                                End If
                                tempType2 = (validatescalar_exp(curTerm, expType.expcharacter, "", "", False))
                                If tempType = expType.expinvalid Or tempType2 = expType.expinvalid Then
                                    'Invalid child, preproccess error
                                    validateSearch_Condition = False
                                    Exit Function
                                End If

                            ' CONTAINS uses the same rule as LIKE for its left side, but reads the
                            ' left operand directly from child 0 and the right operand from child
                            ' 1.
                            Case "contains_predicate"
                                'left can be character or user defined function
                                'right must be scalar
                                curTerm = parser.getChild(curnode, 0)
                                tempType = validatescalar_exp(curTerm, expType.expcharacter, sCurvalue, "", False)
                                If tempType = expType.expinvalid Or tempType = expType.expcharacter Or tempType = expType.expcharactervar Then
                                Else
                                    addErrMsg(curTerm, "The CONTAINS function requires a character field or expression on the left side.")
                                    validateSearch_Condition = False
                                    Exit Function
                                End If


                                curTerm = parser.getChild(curnode, 1)
                                ' The right operand is validated as character only when it is a
                                ' scalar_exp; other labels leave tempType2 as it was.
                                If parser.getLabel(curTerm) = "scalar_exp" Then
                                    tempType2 = validatescalar_exp(curTerm, expType.expcharacter, sTargvalue, "", False)
                                End If

                                If tempType = expType.expinvalid Or tempType2 = expType.expinvalid Then
                                    'Invalid child, preproccess error
                                    validateSearch_Condition = False
                                    Exit Function
                                End If
                            Case "null_predicate"
                                'get the first scalar_Child.
                                'the descendant should be a column ref.
                                curTerm = parser.getChild(curnode, 0)
                                ' An IS NULL operand passes if it validates as character; if that
                                ' fails, the date attempt below is its second chance.
                                tempType = validatescalar_exp(curTerm, expType.expcharacter, sCurvalue, "", False)
                                If tempType = expType.expinvalid Then
                                    'The child returned an error, so try it as a date.
                                    tempType = validatescalar_exp(curTerm, expType.expdate, sCurvalue, "", False)
                                    If tempType = expType.expinvalid Then
                                        validateSearch_Condition = False
                                        Exit Function
                                    End If
                                End If
                            ' EXISTS predicates are accepted without any checks.
                            Case "exists_predicate"
                                'get the subq and make sure it the where and its atomic.
                        End Select
                    End If
                    iTerm = parser.getNextSibling(iTerm)
                Loop
            End If

            iCond = parser.getNextSibling(iCond)
        Loop
        ' Reaching the end means no predicate failed, including the case where the condition has
        ' no boolean_term children.
        Return True

    End Function
#End Region

#Region "Dont Cares"

    ''' <summary>
    ''' Appends one semantic error for a parse node to expMsg, growing the array by one each time.
    ''' The entry is tab-separated: a leading "E", the start position shifted by curErrorOffset, the
    ''' node's value length and the message, followed by two empty fields. Entries begin at index
    ''' UBound+1, so saveClauseErrors reads them from index 1 up.
    ''' </summary>
    Private Sub addErrMsg(ByVal curnode As Integer, ByRef Msg As String)
        Dim curMsg As Short
        Dim curMsgStart As Short
        Dim curMsgLen As Short


        curMsg = UBound(expMsg) + 1
        ReDim Preserve expMsg(curMsg)
        ' curErrorOffset turns the node's position into a position in the full text, the same
        ' shift applied to parser errors in saveClauseErrors.
        curMsgStart = parser.getValuePos(curnode) + curErrorOffset
        curMsgLen = parser.getValueSize(curnode)
        expMsg(curMsg) = "E" & vbTab & CStr(curMsgStart) & vbTab & CStr(curMsgLen) & vbTab & Msg & vbTab & vbTab & ""
    End Sub

#End Region
#Region "Errors"
    ''' <summary>
    ''' Builds the error list of the current clause: parser errors first, then the semantic messages
    ''' from expMsg. Entries are stored from index 1, and index 0 is left unset. For example, two
    ''' parser errors and UBound(expMsg) = 1 give totalErrors = 3, an array 0..3, parser errors at 1
    ''' and 2, and the expMsg entry at 3.
    ''' </summary>
    Private Sub saveClauseErrors()
        Dim curError, curExpectError As Short
        Dim numErrors, totalErrors As Short
        Dim errText As String


        numErrors = parser.getNumErrors()
        totalErrors = numErrors + UBound(expMsg)
        ' ReDim without Preserve clears any earlier errors for this clause before the new list is
        ' written.
        ReDim clauseArr(curClause).Errors(totalErrors)
        If totalErrors <> 0 Then
            curError = 0
            For curExpectError = 0 To numErrors - 1
                ' Each parser error becomes start position plus curErrorOffset, character count,
                ' message and expected text, separated by tabs.
                errText = (CDbl(parser.getErrorDetail(curExpectError, "StartPos")) + curErrorOffset) & vbTab
                errText = errText & parser.getErrorDetail(curExpectError, "NumChars") & vbTab
                errText = errText & parser.getErrorDetail(curExpectError, "ErrorMsg") & vbTab
                errText = errText & parser.getErrorDetail(curExpectError, "Expecting")
                curError = curError + 1
                clauseArr(curClause).Errors(curError) = errText
            Next
            For curExpectError = 1 To UBound(expMsg)
                curError = curError + 1
                ' Mid from position 3 drops the leading "E" and its tab, so these entries begin
                ' with the position, in the same field order as the parser errors.
                clauseArr(curClause).Errors(curError) = Mid(expMsg(curExpectError), 3)
                numErrors = numErrors + 1

            Next

        End If

    End Sub

#End Region
End Class
#End If
