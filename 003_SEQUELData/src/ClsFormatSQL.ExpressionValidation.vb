' Rewrites column qualifiers in SQL expressions and type-checks scalar expressions using the tree
' held by the shared parser. UpdateExpressionQualifiers parses the text itself, collects the
' offsets of matching qualifiers outside subselects and splices in the new qualifier.
' ValidateExpression does not parse, so it works on whatever tree the parser last built.
' Validation descends from scalar_exp through term and factor to expfact, passing a required type
' ByRef that lower levels can narrow, and folds additive chains through a small date, time and
' timestamp arithmetic state machine. The outcome is appended to expMsg as an "R" row of Numeric
' or Character, and the field-reference flag is kept for IsExpressionFieldRef.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SequelParserInterop.PInvoke

Partial Friend Class ClsFormatSQL
    Implements IFormatSql
    ''' <summary>
    ''' Class-level node id; the validator procedures below take a ByVal parameter of the same name
    ''' that shadows it inside their bodies.
    ''' </summary>
    Private curnode As Integer
    ''' <summary>
    ''' Set by ValidateExpression when the expression is a bare column reference or an asterisk, and
    ''' returned by IsExpressionFieldRef, so that call only means something after validation.
    ''' </summary>
    Private exprIsFieldRef As Boolean
    ''' <summary>
    ''' Copy of the ReportCalc argument from the most recent ValidateExpression call.
    ''' </summary>
    Private ReportCalculation As Boolean

#Region "Parser"
#End Region

    ''' <summary>
    ''' Field reference table built by ValidateExpression from tab-separated name, type and length
    ''' entries; like the input array it is filled from index 1.
    ''' </summary>
    Dim knownFieldRefs() As fldRefType


    ''' <summary>
    ''' Returns strExp with each qualifier equal to oldQ (compared case-insensitively) replaced by
    ''' newQ, leaving column references inside any subselect untouched. When FileFieldQualification
    ''' is true the first child of each column_ref is compared, otherwise the second. Parse errors
    ''' or a runtime error return the input unchanged.
    ''' </summary>
    Public Function UpdateExpressionQualifiers(ByRef strExp As String, ByRef oldQ As String, ByRef newQ As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef FileFieldQualification As Object = True) As String Implements IFormatSql.UpdateExpressionQualifiers

        On Error GoTo Error_Renamed


        InitializeParser()
        parser.SetInputString(strExp)
        ' booleancheck picks the grammar start symbol: search_condition for a condition,
        ' select_sublist for a select item.
        If booleancheck Then
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If
        parser.Parse()

        Dim nError As Integer
        nError = parser.GetNumErrors
        ' Any parse error leaves the expression as typed rather than attempting a partial rewrite.
        If nError > 0 Then
            UpdateExpressionQualifiers = strExp
            Exit Function
        End If

        Dim find_expr As Integer
        ' Searches the whole tree for column_ref nodes; FindNext returns 0 once they are
        ' exhausted.
        find_expr = parser.StartSearch("*.column_ref", 0)
        Dim found_expr As Integer
        found_expr = 1
        Dim relObjName, nextLabel As String
        Dim pos As Integer
        Dim subquery As Boolean
        Dim retExp As String
        Dim posarr(0) As Integer
        Dim i As Integer
        Dim newtick As Integer
        Dim pos2, checkpos As Integer
        While found_expr > 0
            subquery = False
            found_expr = parser.FindNext(find_expr)

            If found_expr = 0 Then Exit While

            relObjName = parser.GetValue(found_expr)

            pos = found_expr
            ' Walks up the parent chain to the root; a subselect anywhere above marks the
            ' reference as belonging to a subquery, whose qualifiers are not rewritten.
            While pos > 0
                pos = parser.GetParent(pos)
                nextLabel = parser.GetLabel(pos)
                If StrComp(nextLabel, "subselect", CompareMethod.Text) = 0 Then subquery = True
            End While

            If Not subquery Then
                pos = parser.GetChild(found_expr, 0)
                If FileFieldQualification Then
                    checkpos = pos
                Else
                    pos2 = parser.GetChild(found_expr, 1)
                    checkpos = pos2
                End If
                ' Matching qualifiers are recorded by their parser offset; posarr is filled from
                ' index 1 and slot 0 stays unused, so UBound equals the match count.
                If StrComp(parser.GetValue(checkpos), oldQ, CompareMethod.Text) = 0 Then
                    newtick = newtick + 1
                    ReDim Preserve posarr(newtick)
                    posarr(newtick) = parser.GetValuePos(checkpos)
                End If
            End If
        End While

        retExp = ""
        i = 1
        ' GetValuePos is treated as a 0-based offset: Mid copies up to that offset, newQ is
        ' appended, and i skips past oldQ. E.g. "T1.A + T1.B" with oldQ "T1", newQ "X", offsets 0
        ' and 7: the first pass gives "X" and i=3, the second adds ".A + X" and i=10, the tail
        ' adds ".B", giving "X.A + X.B". The splice relies on offsets arriving in left-to-right
        ' order.
        For newtick = 1 To UBound(posarr)
            retExp = retExp & Mid(strExp, i, posarr(newtick) - i + 1) & newQ
            i = posarr(newtick) + Len(oldQ) + 1
        Next
        ' Copies the text after the last replacement; with no matches the loop never runs and the
        ' whole input is returned.
        retExp = retExp & Mid(strExp, i)

        UpdateExpressionQualifiers = retExp
        Exit Function

' Any runtime error is logged and the original text is returned.
Error_Renamed:
        Dim msg As String = "Error occurred in updateExpressionQualifiers - original expression returned"
        VPConnector.DebugPrint(msg, True)
        UpdateExpressionQualifiers = strExp

    End Function

    ''' <summary>
    ''' Type-checks the expression already parsed by the shared parser; strExp itself is not read,
    ''' so the matching parse must happen first with the same booleancheck choice of start symbol.
    ''' Returns a copy of expMsg whose last row is "R", a tab and either Numeric or Character.
    ''' </summary>
    Public Function ValidateExpression(ByRef strExp As String, ByRef fieldRefs() As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef ReportCalc As Boolean = False) As String() Implements IFormatSql.ValidateExpression

        On Error GoTo error_Renamed

        Dim n As Integer
        Dim tree As Integer
        Dim i As Short
        Dim splitfield As Object
        Dim expRetType As expType
        Dim atype As String

        ReportCalculation = ReportCalc

        ' Each fieldRefs entry from index 1 must hold at least three tab-separated parts (name,
        ' type, length); fewer raises an index error and sends control to the error handler. Entry
        ' 0 is skipped.
        ReDim knownFieldRefs(UBound(fieldRefs))
        For i = 1 To UBound(fieldRefs)
            splitfield = Split(fieldRefs(i), vbTab)
            knownFieldRefs(i).refName = splitfield(0)
            knownFieldRefs(i).refType = splitfield(1)
            knownFieldRefs(i).refLength = splitfield(2)
        Next i

        ' Reset so a result from an earlier call does not carry over into IsExpressionFieldRef.
        exprIsFieldRef = False

        If booleancheck Then
            tree = parser.Find(".search_condition", 0)
            validateSearch_Condition((tree))

        Else
            ' For a select item, node 3's label decides the path: a derived_column has its scalar
            ' expression validated from node 4 with no required type, which also reports through
            ' exprIsFieldRef whether it is a single column; an asterisk counts as a field
            ' reference with nothing to type-check.
            Select Case parser.GetLabel(3)
                Case "derived_column"
                    tree = 4
                    expRetType = validatescalar_exp(tree, expType.expunknown, , , exprIsFieldRef)
                Case "asterisk_tag"
                    exprIsFieldRef = True
            End Select
        End If

        ' In the boolean and asterisk branches expRetType is never assigned and keeps its default
        ' enum value. Any type outside the numeric list, dates and durations included, maps to
        ' Character.
        Select Case expRetType

            Case expType.expsmallint, expType.expinteger, expType.expbigint, expType.expnumeric, expType.expdecimal, expType.expreal, expType.expdouble, expType.exprowid
                atype = "Numeric"

            Case Else
                atype = "Character"

        End Select

        ' The result row is appended after whatever messages expMsg already holds, so callers find
        ' it at the upper bound.
        n = UBound(expMsg)
        n = n + 1
        ReDim Preserve expMsg(n)

        expMsg(n) = "R" & vbTab & atype
        ValidateExpression = Support.CopyArray(expMsg)
        Exit Function
' On a runtime error the function ends with no array assigned, so the caller receives Nothing.
error_Renamed:

    End Function

    ''' <summary>
    ''' strExp is ignored; the answer comes from the flag left by the last ValidateExpression call.
    ''' </summary>
    Public Function IsExpressionFieldRef(ByRef strExp As String) As Boolean Implements IFormatSql.IsExpressionFieldRef
        Return exprIsFieldRef

    End Function


    'validate scalar expression
    Private Function validatescalar_exp(ByVal curnode As Integer, ByRef reqType As expType, Optional ByRef fldRef As String = "", Optional ByRef errMsg As String = "", Optional ByRef isFldRef As Boolean = False) As expType

        Dim prevnode As Integer
        Dim reftype As expType
        Dim subExpType As expType
        Dim maxExpType As expType
        Dim fieldRefStr As String

        Dim fieldcolref As Boolean
        Dim minus As Boolean
        Dim addOpSeen As Boolean
        Dim errorStr As String

        ' isFldRef is cleared first so that only the column_ref path or a nested single-column
        ' expression sets it.
        isFldRef = False


        ' Follows a chain of single-child nodes scalar_exp, term, factor, expfact; if it ends at a
        ' column_ref the expression is just that column, whose type comes from getFldType, is
        ' checked against reqType, and is returned at once, or expinvalid on a mismatch. E.g. a
        ' lone column returns its field type and sets isFldRef.
        prevnode = curnode
        If parser.GetNumChildren(prevnode) = 1 Then
            prevnode = parser.GetChild(prevnode, 0)
            If parser.GetLabel(prevnode) = "term" Then
                If parser.GetNumChildren(prevnode) = 1 Then
                    prevnode = parser.GetChild(prevnode, 0)
                    If parser.GetLabel(prevnode) = "factor" Then
                        If parser.GetNumChildren(prevnode) = 1 Then
                            prevnode = parser.GetChild(prevnode, 0)
                            If parser.GetLabel(prevnode) = "expfact" Then
                                If parser.GetNumChildren(prevnode) = 1 Then
                                    prevnode = parser.GetChild(prevnode, 0)
                                    If parser.GetLabel(prevnode) = "column_ref" Then
                                        fldRef = parser.GetValue(prevnode)
                                        reftype = getFldType(fldRef)
                                        isFldRef = True
                                        If Not typeCheck(reqType, reftype, errMsg) Then
                                            validatescalar_exp = expType.expinvalid
                                        Else
                                            validatescalar_exp = reftype
                                        End If

                                        Exit Function
                                    ElseIf parser.GetLabel(prevnode) = "scalar_exp" And (parser.GetNextSibling(prevnode) = 0) Then
                                        subExpType = validatescalar_exp(prevnode, expType.expunknown, fldRef, , fieldcolref)
                                        isFldRef = fieldcolref
                                        validatescalar_exp = subExpType
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' From here the node's direct children are walked: one child is a single term, several are
        ' terms separated by term_op nodes.
        prevnode = curnode
        curnode = parser.GetChild(curnode, 0)

        If parser.GetNumChildren(prevnode) = 1 Then
            ' reqType is ByRef in validateTerm, so a type it infers from an operator flows back
            ' into this procedure's reqType and on to its caller. Both branches below return the
            ' term type unchanged.
            reftype = validateTerm(curnode, reqType)
            If reftype = expType.expdateduration Or reftype = expType.exptimeduration _
                Or reftype = expType.exptimestampduration Then

                validatescalar_exp = reftype
            Else
                validatescalar_exp = reftype
            End If
        Else
            ' subExpType tracks the running kind of the additive chain, addOpSeen whether a base
            ' operand is in play, and minus whether the operator before the current term was a
            ' minus; minus changes only at term_op nodes, so it applies to the next term.
            Do While curnode > 0
                Select Case parser.GetLabel(curnode)
                    Case "term"
                        reftype = validateTerm(curnode, expType.expunknown)
                        ' Literal types are normalised by convertLiterals before the comparisons
                        ' below.
                        reftype = convertLiterals(reftype)
                        Select Case reftype
                            Case expType.expdecimal, expType.expdouble, expType.expinteger, expType.expbigint, expType.expreal, expType.expsmallint, expType.expnumeric, expType.exprowid
                                ' A number starts a double chain, or joins an existing temporal or
                                ' double chain without changing it; after anything else it is a
                                ' type error.
                                Select Case subExpType
                                    Case expType.expunknown
                                        subExpType = expType.expdouble
                                        addOpSeen = True
                                    Case expType.expdate, expType.expdateduration, expType.exptime, expType.exptimeduration, expType.exptimestamp, expType.exptimestampduration, expType.expdouble
                                    Case Else
                                        errorStr = "type"
                                        GoTo doneArith


                                End Select


                            ' Date rules: date minus date gives a date duration, date plus date is
                            ' a base error, and a date joining a numeric or duration chain turns
                            ' it into a date unless the date is being subtracted. E.g. D1 - D2: D1
                            ' sets subExpType to date with addOpSeen, then the minus turns the
                            ' chain into expdateduration and clears addOpSeen.
                            Case expType.expdate, expType.expdateduration
                                Select Case subExpType
                                    Case expType.expunknown
                                        subExpType = reftype
                                        If reftype = expType.expdate Then
                                            addOpSeen = True
                                        End If
                                    ' Only a second date reaches the inner test; a date duration
                                    ' added to a date or timestamp chain leaves it unchanged, and
                                    ' a date subtracted from a timestamp chain gives a timestamp
                                    ' duration.
                                    Case expType.expdate, expType.exptimestamp

                                        If reftype = expType.expdate Or reftype = expType.exptimestamp Then
                                            If addOpSeen = False Then
                                                addOpSeen = True
                                            Else
                                                If minus Then
                                                    If subExpType = expType.expdate Then
                                                        subExpType = expType.expdateduration
                                                    Else
                                                        subExpType = expType.exptimestampduration
                                                    End If
                                                    addOpSeen = False
                                                Else
                                                    errorStr = "base"
                                                    GoTo doneArith
                                                End If
                                            End If
                                        End If
                                    ' E.g. 5 + D1: the 5 makes the chain double, then the date
                                    ' turns it into expdate; DUR - D1 with DUR a date duration
                                    ' fails with nobase instead.
                                    Case expType.expdouble, expType.expdateduration
                                        If reftype = expType.expdateduration Then
                                            errorStr = "base"
                                            GoTo doneArith
                                        ElseIf reftype = expType.expdate And minus Then
                                            errorStr = "nobase"
                                            GoTo doneArith

                                        Else
                                            subExpType = expType.expdate
                                            addOpSeen = True
                                        End If
                                    Case Else
                                        errorStr = "type"
                                        GoTo doneArith
                                End Select

                            ' Time terms follow the same rules as dates, with time minus time
                            ' giving a time duration and a time subtracted from a timestamp chain
                            ' giving a timestamp duration.
                            Case expType.exptimeduration, expType.exptime
                                Select Case subExpType

                                    Case expType.expunknown
                                        subExpType = reftype
                                        If reftype = expType.exptime Then
                                            addOpSeen = True
                                        End If

                                    Case expType.exptime, expType.exptimestamp
                                        If reftype = expType.exptime Or reftype = expType.exptimestamp Then
                                            If addOpSeen = False Then
                                                addOpSeen = True
                                            Else
                                                If minus Then
                                                    If subExpType = expType.exptime Then
                                                        subExpType = expType.exptimeduration
                                                    Else
                                                        subExpType = expType.exptimestampduration
                                                    End If
                                                    addOpSeen = False
                                                Else
                                                    errorStr = "base"
                                                    GoTo doneArith
                                                End If
                                            End If
                                        End If

                                    Case expType.expdouble, expType.exptimeduration
                                        If reftype = expType.exptimeduration Then
                                            errorStr = "base"
                                            GoTo doneArith
                                        ElseIf reftype = expType.exptime And minus Then
                                            errorStr = "nobase"
                                            GoTo doneArith

                                        Else
                                            subExpType = expType.exptime
                                            addOpSeen = True
                                        End If
                                    Case Else
                                        errorStr = "type"
                                        GoTo doneArith


                                End Select

                            ' Timestamp rules: timestamp minus timestamp gives a timestamp
                            ' duration, a timestamp duration added to a timestamp leaves it
                            ' unchanged, and a timestamp joining a numeric or duration chain turns
                            ' it into a timestamp; a timestamp duration joining such a chain is a
                            ' base error.
                            Case expType.exptimestampduration, expType.exptimestamp
                                Select Case subExpType
                                    Case expType.expunknown
                                        subExpType = reftype
                                        If reftype = expType.exptimestamp Then
                                            addOpSeen = True
                                        End If
                                    Case expType.exptimestamp
                                        If reftype = expType.exptimestamp Then
                                            If addOpSeen = False Then
                                                addOpSeen = True
                                            Else
                                                If minus Then
                                                    subExpType = expType.exptimestampduration
                                                    addOpSeen = False
                                                Else
                                                    errorStr = "base"
                                                    GoTo doneArith
                                                End If
                                            End If
                                        End If
                                    Case expType.expdouble, expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
                                        If reftype = expType.expdateduration Or reftype = expType.exptimeduration Or reftype = expType.exptimestampduration Then

                                            errorStr = "base"
                                            GoTo doneArith
                                        ElseIf reftype = expType.exptimestamp And minus Then

                                            errorStr = "nobase"
                                            GoTo doneArith

                                        Else
                                            subExpType = expType.exptimestamp
                                            addOpSeen = True
                                        End If
                                    Case Else
                                        errorStr = "type"
                                        GoTo doneArith
                                End Select

                            ' An invalid term skips the rules here and is returned as invalid just
                            ' below, with no message added at this level.
                            Case expType.expinvalid

                            ' These cases set a finished message rather than a key; the key lookup
                            ' after doneArith leaves such text unchanged.
                            Case expType.expcharacter, expType.expcharactervar
                                errorStr = "You cannot perform this operation on character data."
                                GoTo doneArith

                            Case expType.expunknown

                            Case Else
                                errorStr = "You cannot perform this operation on this type of data."
                                GoTo doneArith


                        End Select
                        If reftype = expType.expinvalid Then
                            validatescalar_exp = expType.expinvalid

                            Exit Function
                        Else
                            ' maxExpType keeps the term type with the largest underlying enum
                            ' value seen so far.
                            If CInt(reftype) > CInt(maxExpType) Then maxExpType = reftype
                        End If
                    Case "term_op"
                        ' The operator sets minus for the following term; any other operator
                        ' clears it.
                        If StrComp(parser.GetValue(curnode), "-", CompareMethod.Text) = 0 Then
                            minus = True
                        Else
                            minus = False
                        End If

                End Select
                curnode = parser.GetNextSibling(curnode)

            Loop
' Reached after the last term or by GoTo on the first rule violation, so later terms are not
' examined once an error is found.
doneArith:


            ' With no error so far, a chain left as date, time or timestamp without addOpSeen set
            ' is rejected for lacking a base operand.
            If UpgradeSupport.lenb(errorStr) = 0 And Not addOpSeen Then
                If subExpType = expType.expdate Or subExpType = expType.exptime Or subExpType = expType.exptimestamp Then
                    errorStr = "nobase"
                End If
            End If

            ' errorStr holds either a key (base, type, nobase) that is expanded with the chain's
            ' kind, or a finished sentence that passes through; e.g. D1 + D2 yields "You cannot
            ' perform this operation on 2 date data types."
            If UpgradeSupport.lenb(errorStr) > 0 Then
                Select Case subExpType
                    Case expType.expdate
                        fieldRefStr = "date"
                    Case expType.exptime
                        fieldRefStr = "time"
                    Case expType.exptimestamp
                        fieldRefStr = "timestamp"
                    Case expType.expdouble
                        fieldRefStr = "numeric"
                    Case expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
                        fieldRefStr = "duration"
                End Select

                Select Case errorStr
                    Case "base"
                        errorStr = "You cannot perform this operation on 2 " & fieldRefStr & " data types."
                    Case "type"
                        errorStr = "Operand not compatible with " & fieldRefStr & " data type."
                    Case "invalid"
                        errorStr = "Invalid operand data type."
                    Case "nobase"
                        errorStr = "You must have at least 1 base " & fieldRefStr & " as an operand to perform this" & " operation."
                        ' A nobase message is attached to the whole scalar expression node rather
                        ' than to the node where the walk stopped.
                        curnode = prevnode
                End Select

                addErrMsg(curnode, errorStr)
                maxExpType = expType.expinvalid
            End If

            ' A temporal or duration chain reports its own kind rather than the numeric maximum,
            ' so D1 - D2 returns expdateduration.
            If subExpType = expType.expdate Or subExpType = expType.exptime Or subExpType = expType.exptimestamp Or subExpType = expType.expdateduration Or subExpType = expType.exptimeduration Or subExpType = expType.exptimestampduration Then
                maxExpType = subExpType
            End If

            validatescalar_exp = maxExpType
        End If


    End Function


    ''' <summary>
    ''' Types a term in two passes: first its factor_op operators fix the operator class and may set
    ''' reqType, then each factor is validated against that reqType. / yields decimal; * and MOD
    ''' yield decimal and start maximum tracking with expany; ||, CONCAT and CAT yield character.
    ''' </summary>
    Private Function validateTerm(ByVal curnode As Integer, ByRef reqType As expType) As expType

        Dim maxNumExpType As expType
        Dim errMsg As String
        Dim subExpType As expType
        Dim val As String
        Dim numericType As expType

        ' The scan starts at the first child and reads only factor_op nodes; factors are handled
        ' in the second loop.
        curnode = parser.GetChild(curnode, 0)
        Dim ans As Integer
        ans = curnode

        'Determine numeric type of term
        While ans > 0
            If parser.GetLabel(ans) = "factor_op" Then
                val = UCase(parser.GetValue(ans))
                If val = "/" Then
                    numericType = expType.expdecimal
                    If reqType = expType.expunknown Then reqType = expType.expdouble
                ElseIf val = "*" Or val = "MOD" Then
                    numericType = expType.expdecimal
                    maxNumExpType = expType.expany
                    If reqType = expType.expunknown Then reqType = expType.expdouble
                ElseIf val = "||" Or val = "CONCAT" Or val = "CAT" Then
                    numericType = expType.expcharacter
                    If reqType = expType.expunknown Then reqType = expType.expcharacter
                End If

                ' The first operator sets the term's class and is checked against any required
                ' type; each later operator must be compatible with that class. E.g. A / B || C
                ' fails at the || node with the mixing message.
                If subExpType = expType.expunknown Then
                    subExpType = numericType
                    ' reqType is tested as a Boolean, so only a nonzero enum value triggers the
                    ' check.
                    If (reqType) Then
                        If Not typeCheck(reqType, subExpType, errMsg) Then
                            addErrMsg(parser.GetParent(ans), "This term " & errMsg)
                            validateTerm = expType.expinvalid
                            Exit Function
                        End If
                    End If
                Else
                    If Not typeCheck(numericType, subExpType, "") Then
                        addErrMsg(ans, "You cannot mix character and numeric operator types")
                        validateTerm = expType.expinvalid
                        Exit Function
                    End If
                End If
            End If
            ans = parser.GetNextSibling(ans)
        End While


        While (curnode > 0)
            Select Case parser.GetLabel(curnode)
                Case "factor"
                    ' validateFactor may change reqType to expreal on exponentiation, and that
                    ' then applies to the remaining factors.
                    subExpType = validateFactor(curnode, reqType)
                    If subExpType = expType.expinvalid Then
                        validateTerm = expType.expinvalid
                        Exit Function
                    End If
                    ' Factor types are ranked only when a * or MOD set maxNumExpType, or when the
                    ' term has no operator; with only / or concatenation the operator's class is
                    ' the result.
                    If maxNumExpType > 0 Or numericType = expType.expunknown Then
                        subExpType = convertLiterals(subExpType)
                        If CInt(subExpType) > CInt(maxNumExpType) Then maxNumExpType = subExpType
                    End If

                Case "factor_op"
            End Select
            curnode = parser.GetNextSibling(curnode)
        End While

        ' E.g. A / B returns expdecimal, while a one-factor term returns that factor's converted
        ' type when its enum value is nonzero.
        If maxNumExpType > 0 Then
            validateTerm = maxNumExpType
        Else
            validateTerm = numericType
        End If

    End Function


    'The root is an expression, so return type
    Private Function validateFactor(ByVal curnode As Integer, ByRef reqType As expType) As expType

        ' Walks the factor's children; the result is the type of the last expfact validated, or
        ' expinvalid on the first failure.
        curnode = parser.GetChild(curnode, 0)
        Dim childType As expType
        Dim errMsg As String
        Dim numericOp As Boolean

        Do While curnode > 0
            Select Case parser.GetLabel(curnode)
                Case "expfact"
                    childType = validateExpFact(curnode, reqType)

                    ' A type mismatch reports "Value" plus typeCheck's text on the expfact node
                    ' and ends the walk with expinvalid; an operand already invalid returns
                    ' without a message from here.
                    If Not typeCheck(reqType, childType, errMsg) Then
                        addErrMsg(curnode, "Value " & errMsg)
                        childType = expType.expinvalid
                        Exit Do
                    Else
                        If childType = expType.expinvalid Then
                            validateFactor = childType
                            Exit Function
                        End If
                    End If
                Case "exp_op"
                    'exponentiation operator not used for string concatenation so require numeric operands
                    If Not numericOp Then
                        ' Only the first exp_op checks: the required type must accept real and the
                        ' operand before it must be real-compatible. reqType then becomes expreal,
                        ' which the later operands and, through ByRef, the calling term both see.
                        If Not typeCheck(reqType, expType.expreal, errMsg) _
                            OrElse Not typeCheck(expType.expreal, childType, errMsg) Then

                            addErrMsg(curnode, "Value " & errMsg)
                            childType = expType.expinvalid
                            Exit Do
                        Else
                            reqType = expType.expreal
                        End If
                    End If
                    numericOp = True
            End Select
            curnode = parser.GetNextSibling(curnode)
        Loop

        ' With no expfact children childType keeps its default value.
        validateFactor = childType

    End Function


End Class
