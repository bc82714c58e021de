' Type-checks factors and function calls in a parsed SQL expression tree, working on parser node
' numbers and returning an expType for each. validateExpFact classifies a factor by its node
' label, hands scalar expressions, function calls, set functions and CASE specs to their own
' validators, and then applies any trailing labeled duration. validateFunction_Spec gets one or
' more parameter definitions for a function, expands repeating parameters, and checks the actual
' arguments against each definition in turn until one fits. Errors go through addErrMsg into the
' shared expMsg list, which is cut back before each definition is tried so messages from a
' rejected definition are dropped.
Option Strict Off
Option Explicit On
Imports System.Web.UI.WebControls
Imports System.Windows.Forms.ListView
Imports System.Web

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Text.RegularExpressions

Imports SEQUEL.AdminDB
Imports SEQUEL.Common
Imports SEQUEL.Common.Globals
Imports IBM.Data.DB2.iSeries
Imports SEQUEL.Message.IBM
Imports SEQUEL.Database
Imports SEQUEL.MappingColumn
Imports SEQUEL.Message
Imports SEQUEL.FieldFormatting
Imports SEQUEL.Value


Partial Friend Class ClsFormatSQL

    Implements IFormatSql


    ''' <summary>
    ''' Connection used by validateFunction_Spec to look up a function's parameter definitions when
    ''' no built-in definition applies.
    ''' </summary>
    Private mvarSequelConnection As SEQUELconnection



    ''' <summary>
    ''' Returns the type of one factor node; reqType is passed on to the nested validators so they
    ''' can check against the type the caller needs.
    ''' </summary>
    Private Function validateExpFact(ByVal curnode As Integer, ByRef reqType As expType) As expType

        Dim child As Integer
        Dim factType As expType
        Dim tmpstring As String
        Dim m As String
        Dim value As Object
        Dim decimal_value As Boolean
        Dim fc As expType
        Dim integerval As Boolean
        Dim itemnode As Integer


        child = parser.GetChild(curnode, 0)
        factType = expType.expunknown
        ' A leading sign child is skipped, so the literal value read below is unsigned and the
        ' sign does not change the chosen type.
        If parser.GetLabel(child) = "sign" Then
            child = parser.GetNextSibling(child)
        End If

        Select Case parser.GetLabel(child)
            Case "lit"
                Select Case parser.GetLabel(parser.GetChild(child, 0))
                    Case "unsigned_num_lit"
                        value = parser.GetValue(parser.GetChild(child, 0))
                        If IsInteger(value) Then
                            integerval = True
                            ' Because integerval has just been set True, each test reduces to a
                            ' plain bound check: 100 gives SmallInt, 40000 gives Integer,
                            ' 5000000000 gives BigInt.
                            If integerval = (value <= 32768) Then
                                factType = expType.explitSmallInt
                            ElseIf integerval = (value <= 2147483648.0) Then
                                factType = expType.explitInteger
                            Else
                                factType = expType.explitBigInt
                            End If
                        Else
                            factType = expType.expLitDecimal
                        End If
                    Case Else
                        ' Any literal that is not an unsigned number is typed as character.
                        factType = expType.expLitCharacter
                End Select

            Case "column_ref"
                tmpstring = parser.GetValue(child)
                factType = getFldType(tmpstring)
            Case "scalar_exp"
                factType = validatescalar_exp(child, reqType, "", "", False)
            Case "function_spec"
                factType = validateFunction_Spec(child, reqType)
            Case "set_fct_spec"
                factType = validateSet_fct_spec(child, reqType)
            Case "case_spec"
                factType = validateCase_Spec(child, reqType)
            Case "special_register"
                ' Register names are matched case-insensitively in both spaced and underscored
                ' forms; an unlisted register leaves the type as expunknown.
                Select Case UCase(parser.GetValue(child))
                    Case "USER"
                        factType = expType.expcharacter
                    Case "CURRENT DATE", "CURRENT_DATE"
                        factType = expType.expdate
                    Case "CURRENT TIME", "CURRENT_TIME"
                        factType = expType.exptime
                    Case "CURRENT TIMESTAMP", "CURRENT_TIMESTAMP"
                        factType = expType.exptimestamp
                    Case "CURRENT TIMEZONE", "CURRENT_TIMEZONE"
                        factType = expType.expdecimal
                    Case "CURRENT SERVER", "CURRENT_SERVER"
                        factType = expType.expcharacter
                End Select
        End Select

        'Is the fact followed by a LABELED_DURATION?
        itemnode = parser.GetNextSibling(child)
        ' A sibling after the factor is its labeled-duration unit; the factor must pass typeCheck
        ' against double before the unit decides the duration type, so 3 DAYS becomes
        ' expdateduration.
        If itemnode > 0 Then
            fc = expType.expdouble
            If Not typeCheck(fc, factType, m) Then
                addErrMsg(itemnode, "A labeled duration " & m)
                factType = expType.expinvalid
            End If
            ' This also catches a factor already invalid from the nested validators, stopping
            ' before the unit is read.
            If factType = expType.expinvalid Then
                validateExpFact = expType.expinvalid
                Exit Function
            End If

            Select Case UCase(parser.GetValue(itemnode))
                Case "MICROSECOND", "MICROSECONDS"
                    factType = expType.exptimestampduration

                Case "SECOND", "SECONDS", "MINUTE", "MINUTES", "HOUR", "HOURS"
                    factType = expType.exptimeduration

                Case "DAY", "DAYS", "MONTH", "MONTHS", "YEAR", "YEARS"
                    factType = expType.expdateduration

                Case Else
                    ' An unrecognised unit makes the whole factor expunknown rather than invalid.
                    factType = expType.expunknown
            End Select

        End If
        validateExpFact = factType

    End Function
    ''' <summary>
    ''' Checks a function call node whose first child is the function name and whose later siblings
    ''' are the arguments, and returns the function's result type.
    ''' </summary>
    Private Function validateFunction_Spec(ByVal curnode As Integer, ByRef reqType As expType) As expType

        'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0E8C-4A14-9DC2-B2FFF97A9B51"'
        Dim functionParmLists As Object
        Dim functionParmList As Object
        Dim functionParms(6) As String
        Dim repeatCount, lastListParm As Short
        Dim k As Short
        Dim TermType As expType
        Dim a As Short

        Dim parmnode As Integer
        Dim trmnode As Integer
        Dim funcName As String
        Dim parmBase, parmLimit As Short
        Dim factors As Object
        Dim parmDefs() As Object
        Dim argType, defParmType As expType
        Dim msg As String
        Dim lastParm As Boolean
        Dim t As Short
        Dim validateAs As expType
        Dim requiredParms, c, p As Short
        Dim termItemTypes() As Object


        ' p is the number of argument nodes, since the name is child 0.
        p = parser.GetNumChildren(curnode) - 1
        parmnode = parser.GetChild(curnode, 0)
        funcName = parser.GetValue(parmnode)
        ' Remembers how many error messages exist now so each candidate definition can start again
        ' from this point.
        Dim lastExpMsg As Short = UBound(expMsg)

        ' In report calculations only the listed functions are allowed; any other name fails
        ' before a definition is looked up.
        If ReportCalculation Then
            Select Case LCase(funcName)
                Case "cat", "abs", "least", "greatest", "digits", _
                     "substr", "sst", "upper", _
                     "land", "lor", "lnot", "lxor", _
                     "days", "year", "month", "day", "date", "time", "timestamp"
                    'OK
                Case "sum", "min", "max"
                    'OK
                Case "char"
                    'OK
                Case Else
                    addErrMsg(parmnode, funcName & " is not a valid report function.")
                    validateFunction_Spec = expType.expinvalid
                    Exit Function
            End Select
        End If

        If StrComp(funcName, "WDATA", CompareMethod.Text) = 0 Then
            ' WDATA is accepted only when its name node is numbered below 10; any other is
            ' reported as not being the outermost function.
            If parmnode < 10 Then
                ' A definition is tab-separated entries of semicolon-separated fields; entry 0
                ' describes the function and its field 1 is the result type, later entries are
                ' parameters where field 3 "N" marks a required one, field 4 is a repeat count and
                ' field 5 a comma list of allowed special values.
                functionParmLists = New Object() {"WDATA;PARM;9999,9999;N;;;" & vbTab & "EXPRESSION;any;00000;N;1;;"}
            Else
                addErrMsg(parmnode, "WDATA function must be the outermost function of an expression.")
                validateFunction_Spec = expType.expinvalid
                Exit Function
            End If

        ElseIf StrComp(funcName, "CHAR", CompareMethod.Text) = 0 And ReportCalculation Then
            ' In report calculations CHAR uses this built-in definition: a date expression and an
            ' optional format keyword from the listed set.
            functionParmLists = New Object() {"CHAR;CHARACTER;00010;N;;;" & vbTab & "EXPRESSION;DATE;00010;N;;;" & vbTab & "FORMAT;SPECIAL VALUE;00003;Y;;USA,ISO,EUR,JIS,SAA,MDY,YMD,DMY,JUL,JL1,JOB;"}
        Else
            functionParmLists = mvarSequelConnection.GetFunctionParms(funcName)
        End If

        ' An empty first definition string is treated as the function not existing.
        If lenb(functionParmLists(0)) = 0 Then
            addErrMsg(parmnode, "Function " & funcName & " not defined.")
            validateFunction_Spec = expType.expinvalid
            Exit Function
        End If


        'A function may have more than one definition based on the number and/or types
        'of it's parameters. Convert each definition to and array of it's parameters.
        ReDim parmDefs(UBound(functionParmLists))
        ' Builds parmDefs(a)(k) as a seven-field array per entry, with field 1 converted to an
        ' expType and field 4 converted by Val so an empty count becomes 0.
        For a = 0 To UBound(functionParmLists)
            functionParmList = Split(functionParmLists(a), vbTab)
            ReDim termItemTypes(UBound(functionParmList))
            For k = 0 To UBound(functionParmList)
                factors = Split(functionParmList(k), ";")
                functionParms(0) = factors(0)
                functionParms(1) = cvtToExpType(CStr(factors(1)))
                functionParms(2) = factors(2)
                functionParms(3) = factors(3)
                functionParms(4) = Val(factors(4))
                'UPGRADE_WARNING: Couldn't resolve default property of object factors(5). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                functionParms(5) = factors(5)
                'UPGRADE_WARNING: Couldn't resolve default property of object factors(6). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                functionParms(6) = factors(6)

                'UPGRADE_WARNING: Couldn't resolve default property of object termItemTypes(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                termItemTypes(k) = VB6.CopyArray(functionParms)
            Next k

            parmDefs(a) = VB6.CopyArray(termItemTypes)
        Next

        'Evaluate the parms for each definition until the actual parms match.
        For a = 0 To UBound(parmDefs)
            ' Drops any messages added while a previous definition was being tried.
            ReDim Preserve expMsg(lastExpMsg)
            curnode = parmnode
            lastListParm = UBound(parmDefs(a))
            ' The last entry's repeat count says how many trailing entries form a group that may
            ' repeat; all but the first of that group become required, so with repeatCount 2 and
            ' lastListParm 3 entry 3 is set to "N".
            repeatCount = Val(parmDefs(a)(lastListParm)(4))
            If repeatCount > 1 Then
                For k = 2 To repeatCount
                    parmDefs(a)(lastListParm - repeatCount + k)(3) = "N"
                Next
            End If
            ' When more arguments are given than entries, the repeating group is copied onward
            ' past p with the first entry of each copy optional; with lastListParm 2, repeatCount
            ' 1 and p 4, entries 3, 4 and 5 are appended. A repeat count of 0 leaves the list
            ' alone, so the extra arguments fail below.
            If p > lastListParm Then
                If repeatCount > 0 Then
                    termItemTypes = parmDefs(a)
                    For k = lastListParm To p Step repeatCount
                        For t = 1 To repeatCount
                            'UPGRADE_WARNING: Upper bound of array termItemTypes was changed from  to '. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED2E53-A3D5-49B1-AFCB-D4F5F6CB9CF3"'
                            ReDim Preserve termItemTypes(k + t)
                            'UPGRADE_WARNING: Couldn't resolve default property of object termItemTypes(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            termItemTypes(k + t) = termItemTypes(lastListParm - repeatCount + t)
                            If t = 1 Then termItemTypes(k + t)(3) = "Y"
                        Next
                    Next
                    lastListParm = UBound(termItemTypes)
                    parmDefs(a) = VB6.CopyArray(termItemTypes)
                End If
            End If

            ' Still too many arguments means this definition does not fit; msg is kept in case no
            ' later definition fits either.
            If p > lastListParm Then
                msg = "Too many parameters supplied for this function."
                trmnode = parmnode
            Else
                ' A definition with no parameter entries matches at once with the function's own
                ' type.
                If lastListParm = 0 Then
                    lastParm = True
                    validateAs = parmDefs(a)(0)(1)
                End If
                For k = 1 To lastListParm

                    'See if the node list exhausted and if not, req
                    curnode = parser.GetNextSibling(curnode)
                    ' Running out of arguments is accepted only at an optional entry; the
                    ' definition then matches with the arguments given so far.
                    If curnode = 0 Then
                        If parmDefs(a)(k)(3) = "N" Then
                            trmnode = parmnode
                            msg = "Missing required parameter."
                            Exit For
                        Else
                            lastParm = True
                            validateAs = parmDefs(a)(0)(1)
                            Exit For
                        End If
                    End If

                    'Is this XLATE? If it is, we are done except that the 2nd parm
                    'is a tablename and there is currently no good way to edit this.
                    If k = 2 Then
                        ' XLATE stops at its second argument, which is not type-checked, and
                        ' matches.
                        If StrComp(funcName, "XLATE", CompareMethod.Text) = 0 Then
                            lastParm = True
                            validateAs = parmDefs(a)(0)(1)
                            Exit For
                        End If
                    End If

                    defParmType = parmDefs(a)(k)(1)
                    ' Special-value parameters are matched against the entry's field 5 list
                    ' instead of being validated as expressions.
                    If defParmType = expType.expspecialvalue Then
                        If inList(parser.GetValue(curnode), parmDefs(a)(k)(5)) Then
                            'OK
                        Else
                            trmnode = curnode
                            msg = "This parameter must match one of the items in this list of special values " & vbNewLine & parmDefs(a)(k)(5)
                            trmnode = curnode
                            TermType = expType.expinvalid
                            Exit For
                        End If
                    Else
                        ' The entry's type is passed as the required type, so the argument is
                        ' checked against what this definition expects.
                        TermType = validatescalar_exp(curnode, defParmType, "", msg, False)
                    End If

                    ' An invalid argument ends this definition without setting lastParm, so the
                    ' next definition is tried; the return value set here is replaced on every
                    ' later exit.
                    If TermType = expType.expinvalid Then
                        trmnode = curnode
                        validateFunction_Spec = expType.expinvalid
                        Exit For
                    End If

                    ' The first argument's type, after convertLiterals, becomes the result when
                    ' the function's own type is PARM.
                    If k = 1 Then argType = convertLiterals(TermType)
                    If k = lastListParm Then
                        lastParm = True
                        validateAs = parmDefs(a)(0)(1)
                        Exit For
                    End If
                Next k
            End If

            ' Stops at the first definition that matched.
            If lastParm Then Exit For
        Next a

        If lastParm Then
            ' The matched definition's type must satisfy reqType; a PARM type skips this check and
            ' returns the first argument's type instead.
            If Not typeCheck(reqType, validateAs, msg) And Not (validateAs = expType.expparm) Then
                'Dont throw the invalid type message unless the type of the function
                'is known e.g. It is not PARM.
                addErrMsg(parser.GetParent(parmnode), "This term " & msg)
                validateFunction_Spec = expType.expinvalid
                Exit Function
            Else
                If validateAs = expType.expparm Then validateAs = argType
                validateFunction_Spec = validateAs
                Exit Function
            End If
        Else
            ' No definition matched, so the node and message left by the last one tried are
            ' reported.
            addErrMsg(trmnode, msg) 'defined above
            validateFunction_Spec = expType.expinvalid
            Exit Function
        End If

    End Function

End Class
