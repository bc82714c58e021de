' Checks one prompt entry against the SEQUEL variable it is tagged with and returns every message
' in strError, where an empty string means the entry is accepted; along the way it may rewrite the
' text box (upper-casing it or filling in a default). Control runs top to bottom. Special tokens,
' empty input and dependency prompts can end it early. After that come type rules, the length and
' precision limits, and finally the SPCVAL, CHECK, RANGE, VALUES and COMP clauses of the
' variable's integrity rule after replaceVariableVals has been applied. Messages are appended as
' each check runs, but a SPCVAL match, a passing VALUES check or a passing EQ comparison resets
' strError, which drops anything gathered earlier. The combo-mismatch note is only prepended when
' some other error is left at the end.
Imports SequelParserInterop
Imports System.Math
Imports SEQUEL.Common.Utilities

Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index selects the paired txtValue and cboValue controls, and the text box Tag holds the key
    ''' of the variable in tmpViewObj.SEQUELvariables. strError is reset before any check runs, so
    ''' callers can treat an empty string as success.
    ''' </summary>
    Public Sub ValidateInput(ByVal Index As Integer, ByRef strError As String)
        ' tmpval starts as the typed text. It becomes a Decimal or Date only where a conversion
        ' below applies, and that changes how the later RANGE, VALUES and COMP comparisons behave.
        Dim tmpval As Object
        Dim dd1 As Object
        Dim tIR As String = ""
        Dim fq As String = ""
        Dim tmpNotIR As Boolean
        Dim tmp2 As String
        ' tmpval2 is reused in turn for the length limit, the SPCVAL list, the RANGE bounds and
        ' the COMP operand. CHECK(LEN) compares against whatever it holds at that point.
        Dim tmpval2 As Object
        Dim tmpLen As Object

        Dim hold As String
        Dim aok As Boolean, bok As Boolean
        ' retval is also reused: first as the decimal scale, then as search positions inside the
        ' rule text.
        Dim retval As Integer
        Dim thisVar As SEQUELvariable
        Dim rf As Boolean
        Dim clearedRule As String
        Dim CHECKstr As String = ""
        strError = ""
        ' Val of a non-numeric Tag gives 0. When no variable comes back, the method leaves with no
        ' error.
        thisVar = tmpViewObj.SEQUELvariables.Item(Val(txtValue(Index).Tag))
        If thisVar Is Nothing Then
            Exit Sub
        End If
        tmpval = txtValue(Index).Text
        If cboValue(Index).Visible Then
            ' The comparison ignores case. A mismatch is only recorded here and is reported only
            ' if another check also fails.
            If StrComp(cboValue(Index).Text, CStr(tmpval), CompareMethod.Text) <> 0 Then
                CHECKstr = CStr(String.Format("Value {0} is invalid.{1}", tmpval, vbCrLf))
            End If
        End If

        'Special code for a SCRIPT object
        'Test if it is a special value.
        If Not tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Then
            ' Tokens are trimmed and matched without regard to case. This shortcut is skipped for
            ' script objects, whose entries go through the normal checks.
            If StrComp(Trim(CStr(tmpval)), "*OMIT", CompareMethod.Text) = 0 Or _
                            StrComp(Trim(CStr(tmpval)), "*ANY", CompareMethod.Text) = 0 Or _
                            StrComp(Trim(CStr(tmpval)), "*ALL", CompareMethod.Text) = 0 Then
                'The value is one of these three. See if the variable can be omitted or is allowed to be *ALL or *ANY
                If thisVar.OmitLeading = "" And thisVar.OmitTrailing = "" Then
                    ' A variable with neither OmitLeading nor OmitTrailing set rejects these
                    ' tokens. Otherwise they are accepted at once, with no type, length or rule
                    ' checks.
                    strError = String.Format("{0} is not allowed for variable {1}. The variable Is Not defined as null capable.{2}", tmpval, thisVar.VariableName, vbCrLf)
                    Exit Sub
                Else
                    'OK
                    Exit Sub
                End If
            End If
        End If

        If String.IsNullOrEmpty(CStr(tmpval)) Then
            If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                ' The box gets a single space, but tmpval keeps the empty text, so the checks
                ' below still see an empty entry.
                txtValue(Index).Text = Chr(32)
            End If
            ' On a dependency prompt an empty entry is filled with a type default ("0", a space or
            ' "") and accepted without further checks.
            If DependencyPrompt Then
                Select Case thisVar.VariableType
                    Case SEQUELvariable.ValidVariableTypes.Number
                        txtValue(Index).Text = "0"
                    Case SEQUELvariable.ValidVariableTypes.Qstring
                        txtValue(Index).Text = Chr(32)
                    Case Else
                        txtValue(Index).Text = ""
                End Select
                Exit Sub
            End If
            ' With no combo shown, an empty entry is only allowed for Qstring and Expr. Even when
            ' it is rejected here, the checks below still run and can add messages.
            If Not cboValue(Index).Visible Then
                If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Or thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Expr Then
                    'OK
                Else
                    strError = "Missing variable value on prompt."
                End If
            Else
                'OK
            End If
        End If
        Select Case thisVar.VariableType
            Case SEQUELvariable.ValidVariableTypes.Name
                rf = False
                ' fq is the upper-cased first character, or "" when the entry is empty, which
                ' skips all name checks.
                fq = UCase(Strings.Left(CStr(tmpval), 1))
                ' An unquoted name is checked here by its first character, and by the rest below
                ' unless it is a multi-value list, whose values are joined with ", ".
                If fq <> """" And fq <> "" Then
                    ' An unquoted name must start in the "@".."Z" range or with one of the listed
                    ' symbols or national letters. For example, "1ABC" fails here.
                    If Not (fq >= "@" And fq <= "Z" Or InStr("*$#§ÆØÅÄÖ£¥ÃÕÑàÐ", fq) > 0) Then
                        rf = True
                        strError = String.Concat(strError, String.Format("A NAME type variable must start with A-Z, #, $, *, or @.{0}", vbCrLf))
                    End If
                End If
                If fq <> "" And Not rf Then
                    ' A name that opens with a double quote only has to close with one. A missing
                    ' closing quote sets rf, which produces the character-set message below.
                    If fq = """" Then
                        If Strings.Right(CStr(tmpval), 1) <> """" Then
                            rf = True
                        End If
                    ElseIf Not checkMulti(Index) Then
                        ' Characters from position 2 on are matched against the allowed set,
                        ' ignoring case. The box is upper-cased only when every character passes,
                        ' while tmpval keeps the typed case.
                        For retval = 2 To Len(tmpval)
                            If InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789@#$_§ÆØÅÄÖ£¥ÃÕÑàÐ", Mid(CStr(tmpval), retval, 1), CompareMethod.Text) = 0 Then
                                rf = True
                                Exit For
                            End If
                        Next
                        If Not rf Then
                            txtValue(Index).Text = UCase(tmpval)
                        End If
                    End If
                    If rf Then
                        strError = String.Concat(strError, String.Format("Only A-Z, 0-9, @, $, #, and _ are allowed unless the name is enclosed in double quotes.{0}", vbCrLf))
                    End If
                End If
            Case SEQUELvariable.ValidVariableTypes.Qstring
            Case SEQUELvariable.ValidVariableTypes.Number
                If IsNumeric(tmpval) Then
                    ' Converting to Decimal here makes the later RANGE, VALUES and COMP tests
                    ' compare numbers rather than text.
                    tmpval = CDec(tmpval)
                Else
                    strError = String.Concat(strError, String.Format("This value must be numeric.{0}", vbCrLf))
                End If
            Case SEQUELvariable.ValidVariableTypes.DateVar
        End Select
        ' The scale defaults to -1 for non-numbers and 0 for numbers. A Length such as "7,2"
        ' splits into a scale of 2 and a total of 7; CInt throws if either part is not numeric.
        retval = -1

        tmpval2 = thisVar.Length
        If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Number Then
            retval = 0
        End If
        If InStr(1, CStr(tmpval2), ",", CompareMethod.Text) > 0 Then
            retval = CInt(Mid(CStr(tmpval2), InStr(1, CStr(tmpval2), ",", CompareMethod.Text) + 1))
            tmpval2 = Strings.Left(CStr(tmpval2), InStr(1, CStr(tmpval2), ",", CompareMethod.Text) - 1)
        End If
        tmpval2 = CInt(tmpval2)
        If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Number And IsNumeric(tmpval) Then
            ' For Number values, tmpval2 becomes the number of integer digits allowed. With "5,2":
            ' 1234.5 gives tmpLen 2 (".5"), which passes the decimals test (1 ≤ 2), but 6-2=4
            ' integer digits is more than 3, so it fails.
            tmpval2 = tmpval2 - retval
            tmpLen = Len(Math.Abs(tmpval).ToString) - Len(Fix(Math.Abs(tmpval)).ToString)
            If tmpLen - 1 > retval Then
                strError = String.Concat(strError, CStr(String.Format("The value must not have more than {0} decimal places.{1}", retval, vbCrLf)))
            Else
                If Len(Math.Abs(tmpval).ToString) - tmpLen > tmpval2 Then
                    strError = String.Concat(strError, CStr(String.Format("The value must not have more than {0} integer digits.{1}", tmpval2, vbCrLf)))
                End If
            End If
        ElseIf thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
            ' Qstring lengths are measured on the fixQstringVal form unless the value is special.
            ' For a numeric Number value tmp2 is left unassigned, so Len gives 0 and the general
            ' length test below never fires.
            If Not thisVar.isSpecialValue(CStr(tmpval)) Then
                tmp2 = fixQstringVal(CStr(tmpval))
            Else
                tmp2 = CStr(tmpval)
            End If
        Else
            tmp2 = CStr(tmpval)
        End If
        If Len(tmp2) > tmpval2 Then
            If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                ' Appending a space keeps Left from returning "" on an empty entry. A leading
                ' goodQ decides which wording of the message is used.
                If Strings.Left(tmpval & Chr(32), 1) = goodQ Then
                    strError = String.Concat(strError, String.Format("The value (including surrounding quotes) must not be longer than {0}.{1}", tmpval2, vbCrLf))
                Else
                    strError = String.Concat(strError, String.Format("The value (excluding surrounding quotes) must not be longer than {0}.{1}", tmpval2, vbCrLf))
                End If
            Else
                strError = String.Concat(strError, String.Format("The value must not be longer than {0}.{1}", tmpval2, vbCrLf))
            End If
        End If

        ' tIR is the rule with variable values substituted and is used to pull out operands.
        ' clearedRule is only searched for keywords, so positions found in it are applied to tIR,
        ' which relies on the two lining up character for character.
        tIR = replaceVariableVals(thisVar.IntegrityRule)

        clearedRule = modCommon.ClearQuotedStrings(tIR, "", False, True)
        ' An "&" still present after substitution is always an error.
        If clearedRule.Contains("&") Then
            strError = strError & "The integrity rule may not contain a variable. (" & tIR & ")" & vbCrLf
        Else
            ' An "&" in the raw rule is tolerated only in DBLIST or COMP rules, and not in a COMP
            ' rule on a DateVar variable.
            If thisVar.IntegrityRule.Contains("&") Then
                If (thisVar.IntegrityRule.ToUpperInvariant.Contains("DBLIST") = False AndAlso thisVar.IntegrityRule.ToUpperInvariant.Contains("COMP") = False) Then
                    strError = String.Concat(strError, String.Format("The integrity rule may not contain a variable. ({0}).{1}", thisVar.IntegrityRule, vbCrLf))
                ElseIf thisVar.IntegrityRule.ToUpperInvariant.Contains("COMP") AndAlso thisVar.ValidVariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                    strError = String.Concat(strError, String.Format("The integrity rule may not contain a variable. ({0}).{1}", thisVar.IntegrityRule, vbCrLf))
                End If
            End If
        End If

        'Check for user defined value
        retval = InStr(1, clearedRule, "SPCVAL(", CompareMethod.Text)
        ' Either spelling leaves retval on the "(". For example, "SPCVAL(" found at 1 gives 7, so
        ' any value above 6 means a match.
        If retval = 0 Then
            retval = InStr(1, UCase(clearedRule), "SPCVAL (", CompareMethod.Text)
            If retval <> 0 Then
                retval = retval + 7
            End If
        Else
            retval = retval + 6
        End If
        If retval > 6 Then
            ' tmpval2 takes the text from "(" through the first ")" inclusive. For "SPCVAL(*NONE
            ' *ALL)" that is "(*NONE *ALL)".
            tmpval2 = Mid(tIR, retval, InStr(1, Mid(tIR, retval), ")", CompareMethod.Text))
            If CStr(tmpval) <> "" Then
                retval = InStr(1, CStr(tmpval2), CStr(tmpval), CompareMethod.Text)
            Else
                retval = 0
            End If
            If retval > 0 Then
                ' The entry counts only as a whole token, bounded by space, comma, a parenthesis
                ' or a quote. In "(*NONE *ALL)", "*ALL" matches but "ALL" does not.
                If InStr(1, " ,(""", Mid(CStr(tmpval2), retval - 1, 1), CompareMethod.Text) = 0 Or InStr(1, " ,)""", Mid(CStr(tmpval2), retval + Len(CStr(tmpval)), 1), CompareMethod.Text) = 0 Then
                    retval = 0
                End If
            End If
            If retval = 0 Then
            Else
                ' A listed special value wipes every message gathered so far, including the combo
                ' note, and ends validation.
                strError = vbNullString
                Exit Sub
            End If
        End If

        If Len(Trim(tIR)) > 0 Then
            ' The length is taken from the box text, which earlier steps may have upper-cased or
            ' set to a space. For numbers the decimal point is removed before the count is
            ' compared with tmpval2.
            If InStr(1, tIR, "CHECK(LEN)", CompareMethod.Text) > 0 Then
                If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Number Then
                    tmp2 = Replace(Trim(txtValue(Index).Text), ".", "") & vbNullString
                Else
                    tmp2 = Trim(txtValue(Index).Text)
                End If
                If Len(tmp2) <> tmpval2 Then
                    strError = String.Concat(strError, String.Format("The value must be exactly {0} positions.{1}", tmpval2, vbCrLf))
                End If
            End If
            ' Any of the three CHECK spellings that include UC upper-cases the box from tmpval.
            If InStr(1, tIR, "CHECK(UC)", CompareMethod.Text) > 0 Or InStr(1, tIR, "CHECK(UC LEN)", CompareMethod.Text) > 0 Or InStr(1, tIR, "CHECK(LEN UC)", CompareMethod.Text) > 0 Then
                txtValue(Index).Text = UCase(tmpval)
            End If
            ' The "+6" puts retval on the first bound. For "RANGE(1 100)", retval is 7 and the low
            ' bound runs up to the first space, giving "1".
            retval = InStr(1, clearedRule, "RANGE(", CompareMethod.Text) + 6
            If retval > 6 Then
                If InStr(1, clearedRule, "NOT RANGE", CompareMethod.Text) > 0 Then
                    tmpNotIR = True
                End If
                ' dd1 keeps the raw low-bound text for the "between" message, before any
                ' conversion.
                tmpval2 = Mid(tIR, retval, InStr(1, Mid(tIR, retval), " ", CompareMethod.Text) - 1)
                dd1 = tmpval2
                ' VarType of tmpval picks the comparison: text entries give String (bounds lose
                ' their quotes), while a value already converted to Decimal falls into Case Else
                ' and compares numerically.
                Select Case VarType(tmpval)
                    Case VariantType.String
                        tmpval2 = stripQuotesIfNeeded(CStr(tmpval2), Index)
                    Case VariantType.Date
                        If IsDate(tmpval) Then
                            tmpval = CDate(tmpval)
                        End If
                        If IsDate(tmpval2) Then
                            tmpval2 = CDate(tmpval2)
                        End If
                    Case Else
                        If IsNumeric(tmpval) Then
                            tmpval = CDec(tmpval)
                        End If
                        If IsNumeric(tmpval2) Then
                            tmpval2 = CDec(tmpval2)
                        End If
                End Select
                ' The comparison is late-bound on Object values, so text compares as strings and
                ' Decimals compare as numbers.
                If tmpval2 > tmpval Then
                    If tmpNotIR Then
                        'Points are out of range, but the range is excluded.
                    Else
                        strError = String.Concat(strError, String.Format("The lowest value allowed is {0}.{1}", tmpval2, vbCrLf))
                    End If
                Else
                    ' retval moves past the space to the upper bound. In "RANGE(1 100)" it reaches
                    ' 9, and the text up to ")" gives "100".
                    retval = retval + InStr(1, Mid(tIR, retval), " ", CompareMethod.Text)
                    tmpval2 = Mid(tIR, retval, InStr(1, Mid(tIR, retval), ")", CompareMethod.Text) - 1)
                    Select Case VarType(tmpval)
                        Case VariantType.String
                            tmpval2 = stripQuotesIfNeeded(CStr(tmpval2), Index)
                        Case VariantType.Date
                            If IsDate(tmpval) Then
                                tmpval = CDate(tmpval)
                            End If
                            If IsDate(tmpval2) Then
                                tmpval2 = CDate(tmpval2)
                            End If
                        Case Else
                            If IsNumeric(tmpval) Then
                                tmpval = CDec(tmpval)
                            End If
                            If IsNumeric(tmpval2) Then
                                tmpval2 = CDec(tmpval2)
                            End If
                    End Select
                    If tmpval2 < tmpval Then
                        If tmpNotIR Then
                            'Points are out of range, but the range is excluded.
                        Else
                            strError = String.Concat(strError, String.Format("The highest value allowed is {0}.{1}", tmpval2, vbCrLf))
                        End If
                    Else
                        ' Reaching this point means the value lies inside both bounds, which is an
                        ' error only for NOT RANGE.
                        If tmpNotIR Then
                            strError = String.Concat(strError, String.Format("The value can't be between {0} and {1}.{2}", dd1, tmpval2, vbCrLf))
                        End If
                    End If
                End If
            End If
            ' Both spellings leave retval on the "(", and hold is the text between the
            ' parentheses. "VALUES(1,2,3)" gives retval 7, hold "1,2,3" and three items after the
            ' split on commas.
            retval = InStr(1, UCase(clearedRule), "VALUES(", CompareMethod.Text)
            If retval = 0 Then
                retval = InStr(1, UCase(clearedRule), "VALUES (", CompareMethod.Text)
                If retval <> 0 Then
                    retval = retval + 7
                End If
            Else
                retval = retval + 6
            End If
            If retval > 6 Then

                hold = Mid(tIR, retval + 1, InStr(1, Mid(clearedRule, retval), ")", CompareMethod.Text) - 2)
                Dim vals As Object = Split(hold, ",")

                ' For multi-value entries, anything longer than one character is accepted. A
                ' one-character entry passes if it appears anywhere in hold.
                If checkMulti(Index) Then
                    If tmpval.Length > 1 Then
                        aok = True
                    Else
                        If hold.IndexOf(tmpval.ToString) >= 0 Then
                            aok = True
                        Else
                            aok = False
                        End If
                    End If
                Else
                    If IsArray(vals) Then
                        For ff As Integer = 0 To UBound(CType(vals, System.Array))
                            If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Number Then
                                ' A Number entry is compared with Val of each item. For "1,2,3",
                                ' an entry of 2 matches the second item.
                                If tmpval = Val(vals(ff)) Then
                                    aok = True
                                    Exit For
                                End If
                            Else
                                Dim ruleVal As String = stripQuotesIfNeeded(Trim(CStr(vals(ff))), Index)
                                VPConnector.DebugPrint(String.Format("frmPromptVALVAVIA_ValidateInput: Rule val=[{0}] Input val=[{1}]", ruleVal, tmpval), True)
                                If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Name Then
                                    ruleVal = ruleVal.ToUpperInvariant
                                End If
                                ' The match is case-sensitive. For Name variables only the rule
                                ' value is upper-cased, so it is compared with tmpval as typed.
                                If StrComp(CStr(tmpval), ruleVal, CompareMethod.Binary) = 0 Then
                                    aok = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

                ' NOT VALUES turns the list into a set of forbidden values.
                If InStr(1, clearedRule, "NOT VALUES", CompareMethod.Text) > 0 Then
                    bok = True
                End If
                ' Both passing outcomes reset strError, which discards messages from earlier
                ' checks. Only a failed match without NOT, or a match with NOT, adds a message.
                If Not aok Then
                    If bok Then
                        'We're good. The value is not in the list of un-allowed values.
                        strError = vbNullString
                    Else
                        strError = String.Concat(strError, String.Format("The value must be from the list: {0}.{1}", hold, vbCrLf))
                    End If
                Else
                    If bok Then
                        strError = String.Concat(strError, String.Format("The value must NOT be in the list: {0}.{1}", hold, vbCrLf))
                    Else
                        strError = vbNullString
                    End If
                End If
            End If
            ' retval ends on the first character after "(", where the two-letter operator sits.
            ' For example, "COMP(GT 5)" gives 6.
            retval = InStr(1, clearedRule, "COMP(", CompareMethod.Text)
            If retval = 0 Then
                retval = InStr(1, UCase(clearedRule), "COMP (", CompareMethod.Text)
                If retval <> 0 Then
                    retval = retval + 6
                End If
            Else
                retval = retval + 5
            End If
            If retval > 5 Then
                ' The operand starts three characters after the operator and runs to ")". For
                ' "COMP(GT 5)" that is "5".
                tmpval2 = Mid(tIR, retval + 3, InStr(1, Mid(tIR, retval + 3), ")", CompareMethod.Text) - 1)
                If Strings.Left(CStr(tmpval2), 1) = goodQ Or Strings.Left(CStr(tmpval2), 1) = badQ Then
                    ' One leading goodQ or badQ marks a quoted operand; its first and last
                    ' characters are dropped.
                    tmpval2 = Mid(CStr(tmpval2), 2, Len(tmpval2) - 2)
                End If
                If VarType(tmpval2) <> VariantType.String Then
                    tmpval2 = CDbl(tmpval2)
                End If
                ' tmpval3 is the value actually compared, while tmpval2 is kept for the message
                ' text.
                Dim tmpval3 As Object = tmpval2
                If Trim(CStr(tmpval2)) = "" Then
                    tmpval2 = "*BLANK"
                End If
                ' A blank operand or *BLANK compares the trimmed entry (quotes stripped for
                ' Qstring) with "", so "COMP(NE *BLANK)" rejects an empty entry.
                If tmpval2.ToString.ToUpperInvariant = "*BLANK" Then
                    If thisVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                        tmpval = stripQuotesIfNeeded(CStr(tmpval), Index)
                    End If
                    tmpval = Trim(CStr(tmpval))
                    tmpval3 = ""
                End If
                ' Name and Qstring compare as text, DateVar as dates when both sides parse, and
                ' every other type as Decimals when numeric.
                Select Case thisVar.VariableType
                    Case SEQUELvariable.ValidVariableTypes.Name

                    Case SEQUELvariable.ValidVariableTypes.Qstring

                    Case SEQUELvariable.ValidVariableTypes.DateVar
                        If IsDate(tmpval) Then
                            tmpval = CDate(tmpval)
                        End If
                        If IsDate(tmpval3) Then
                            tmpval3 = CDate(tmpval3)
                        End If
                    Case Else
                        If IsNumeric(tmpval) Then
                            tmpval = CDec(tmpval)
                        End If
                        If IsNumeric(tmpval3) Then
                            tmpval3 = CDec(tmpval3)
                        End If
                End Select
                Try
                    ' If a comparison throws, for example on mismatched types, the exception is
                    ' only logged and no message is added for this check.
                    Select Case UCase(Mid(tIR, retval, 2))
                        Case "NE"
                            If Not (tmpval <> tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must not equal {0}.{1}", tmpval2, vbCrLf))
                            End If
                        Case "GT"
                            If Not (tmpval > tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must be greater than {0}.{1}", tmpval2, vbCrLf))
                            End If
                        Case "GE"
                            If Not (tmpval >= tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must be greater than or equal to {0}.{1}", tmpval2, vbCrLf))
                            End If
                        Case "LT"
                            If Not (tmpval < tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must be less than {0}.{1}", tmpval2, vbCrLf))
                            End If
                        Case "LE"
                            If Not (tmpval <= tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must be less than or equal to {0}.{1}", tmpval2, vbCrLf))
                            End If
                        Case "EQ"
                            If Not (tmpval = tmpval3) Then
                                strError = String.Concat(strError, String.Format("The value must equal {0}.{1}", tmpval2, vbCrLf))
                            Else
                                ' A passing EQ resets strError, dropping earlier messages.
                                strError = vbNullString
                            End If
                        Case Else
                    End Select
                Catch ex As Exception
                    VPConnector.DebugPrint(String.Format("frmPromptVALVAVIA_ValidateInput exception: {0}", ex.Message), True)
                End Try
            End If
        End If
        ' The combo note goes in front of the other messages only when some other error remains.
        If Not String.IsNullOrEmpty(strError) Then
            If Not String.IsNullOrEmpty(CHECKstr) Then
                strError = String.Concat(CHECKstr, strError)
            End If
            VPConnector.DebugPrint(String.Format("frmPromptVALVAVIA_ValidateInput error(s): {0}", strError), True)
        End If

    End Sub
End Class
