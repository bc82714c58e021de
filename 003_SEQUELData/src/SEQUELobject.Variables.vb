Imports System.Text.RegularExpressions

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

    '5/6/14 Start Multiple SQL Clauses
    '5/6/14 End Multiple SQL Clauses



    Public Function MergeString(ByRef strVarString As String, Optional ByVal bTrimVars As Boolean = True, Optional ByVal bFlagEmptyDft As Boolean = False) As String
        ' Special values are fetched from the connection at most once per call, and only when a
        ' variable with an empty value needs them.
        Dim specialValues As String = ""
        Dim omitVar As Boolean
        Dim result As String
        Dim stmt As String
        Dim ucStmt As String
        Dim varValue As String = ""

        ' Tabs and runs of white space are reduced first, so the positions found below refer to
        ' the compressed text.
        stmt = ReplaceTab(strVarString)
        stmt = CompressWhiteSpace(stmt)
        ' The version is compared as text, character by character, against "11.14.000000".
        If Syntax = "*SERVER" And SQConnection.SEQUELVersion > "11.14.000000" Then
            ' Scripts skip ReplaceNullVariables, so their variables always reach the substitution
            ' loop below.
            If Not (mvarObjectType = ObjectTypeEnum.script) Then stmt = ReplaceNullVariables(stmt)
        End If
        ' ucStmt is an upper-case twin of stmt that is searched for names; every edit below is
        ' made to both strings at the same position, so positions found in one stay valid in the
        ' other.
        ucStmt = Ucase400(stmt)
        For Each sqlVar As SEQUELvariable In SEQUELvariables
            ' Under the same syntax and version test, a variable whose only omit word is a leading
            ' "Y" and whose value is *ALL or *OMIT is left unreplaced in the statement here.
            If Syntax = "*SERVER" And SQConnection.SEQUELVersion > "11.14.000000" AndAlso (sqlVar.OmitLeading = "Y" And sqlVar.OmitTrailing = "" AndAlso (sqlVar.VariableValue.ToUpper() = "*ALL" Or sqlVar.VariableValue.ToUpper() = "*OMIT")) Then
            Else
                Dim varNameUc As String
                varNameUc = Ucase400(sqlVar.VariableName)
                Dim pos As Short = 1
                ' InStr is 1-based and returns 0 when the name is absent, which ends the Do loop.
                pos = CShort(InStr(pos, ucStmt, varNameUc))
                Do While pos > 0
                    ' Only occurrences that IsAVar accepts are replaced.
                    If IsAVar(ucStmt, pos, varNameUc) Then
                        Dim scanPos As Short
                        Dim padLen As Short
                        Dim omitLen As Short
                        Dim omitWord As String
                        ' The value is built on the first accepted occurrence and reused for later
                        ' ones, because varValue is cleared only after the variable is finished;
                        ' an empty result is rebuilt at each occurrence.
                        If varValue.Length = 0 Then
                            varValue = sqlVar.VariableValue
                            If Not bTrimVars Then
                                ' Without trimming the value is padded to the declared length:
                                ' Length "10" and value "ABC" give padLen 7 and "ABC" followed by
                                ' seven blanks.
                                padLen = CShort(CDbl(sqlVar.Length) - Len(varValue))
                                varValue = varValue & Space(padLen)
                            End If
                            ' An empty value falls back to the run-time default, and a default
                            ' naming a special value is read from fixed positions of
                            ' specialValues: job 1-10, job user 11-20, job number 21-26, job date
                            ' 27-32, system date 33-38, time 39-44, system 45-54, user 55-64.
                            If varValue = "" Then
                                If specialValues = "" Then specialValues = SQConnection.GetSpecialValues()
                                Select Case UCase(RTrim(sqlVar.DefaultValueRunTime(False)))
                                    Case "*JOB"
                                        varValue = Trim(Mid(specialValues, 1, 10))
                                    Case "*JOBUSR"
                                        varValue = Trim(Mid(specialValues, 11, 10))
                                    Case "*JOBNBR"
                                        varValue = Mid(specialValues, 21, 6)
                                    Case "*JOBDATE"
                                        If sqlVar.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                                            Dim dateFmt As ExecDateFormatEnum
                                            Dim dateSep As String
                                            dateFmt = ExecDateFmt
                                            ' An execution date format of Job resolves to the
                                            ' connection's job date format.
                                            If dateFmt = ExecDateFormatEnum.Job Then dateFmt = SQConnection.JobDateFormat
                                            dateSep = ExecDateSepA
                                            ' A separator of *JOB takes the connection's job
                                            ' separator and *BLANK becomes a single space.
                                            If dateSep = "*JOB" Then
                                                dateSep = SQConnection.JobDateSepA
                                            ElseIf dateSep = "*BLANK" Then
                                                dateSep = " "
                                            End If
                                            ' The job date is converted from the connection's job
                                            ' format into the resolved execution format and
                                            ' separator.
                                            varValue = ConvertJobDateFormat(Mid(specialValues, 27, 6), SQConnection.JobDateFormat, dateFmt, dateSep)
                                        Else
                                            varValue = Mid(specialValues, 27, 6)
                                        End If
                                    Case "*SYSDATE"
                                        If sqlVar.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                                            ' Date variables get the six system date digits split
                                            ' into pairs joined by the job separator, so "112233"
                                            ' with "/" becomes "11/22/33".
                                            varValue = Mid(specialValues, 33, 2) & SQConnection.JobDateSepA & Mid(specialValues, 35, 2) & SQConnection.JobDateSepA & Mid(specialValues, 37, 2)
                                        Else
                                            varValue = Mid(specialValues, 33, 6)
                                        End If
                                    Case "*SYSTIME"
                                        varValue = Mid(specialValues, 39, 6)
                                    Case "*SYSTEM"
                                        varValue = Trim(Mid(specialValues, 45, 10))
                                    Case "*USER"
                                        varValue = Trim(Mid(specialValues, 55, 10))
                                    Case Else
                                        varValue = sqlVar.DefaultValueRunTime(False)
                                        ' A String compared with Nothing in VB is also equal when
                                        ' empty, so an empty default lands here too.
                                        If varValue = Nothing Then
                                            ' With an omit word the variable becomes *OMIT, so the
                                            ' omission logic below can remove it and its
                                            ' neighbouring keyword.
                                            If sqlVar.OmitTrailing <> "" Or sqlVar.OmitLeading <> "" Then
                                                varValue = "*OMIT"
                                            ElseIf bFlagEmptyDft Then
                                                ' When empty defaults are flagged, a missing default
                                                ' raises an error naming the variable instead of
                                                ' substituting a placeholder.
                                                Err.Raise(-2147211505, "SEQUELObject.MergeString", sqlVar.VariableName & " has no default.")
                                                varValue = ""
                                            Else
                                                ' Otherwise a placeholder is chosen by type so the
                                                ' statement still parses.
                                                Select Case sqlVar.VariableType
                                                    Case SEQUELvariable.ValidVariableTypes.Qstring
                                                        varValue = goodQ & " " & goodQ
                                                    Case SEQUELvariable.ValidVariableTypes.Name
                                                        ' Name variables fall back to their own name without
                                                        ' ampersands: "&LIB" gives "LIB".
                                                        varValue = Replace(sqlVar.VariableName, "&", "") & ""
                                                    Case SEQUELvariable.ValidVariableTypes.Number
                                                        varValue = "0"
                                                    Case SEQUELvariable.ValidVariableTypes.Expr
                                                        varValue = " "
                                                        ' An Expr variable whose compressed integrity rule
                                                        ' contains "check(multi)", in any case, gets its
                                                        ' blank wrapped in goodQ.
                                                        If InStr(1, CompressExpression(sqlVar.IntegrityRule), "check(multi)", CompareMethod.Text) > 0 Then varValue = goodQ & varValue & goodQ
                                                    Case SEQUELvariable.ValidVariableTypes.DateVar
                                                        varValue = Mid(specialValues, 33, 2) & SQConnection.JobDateSepA & Mid(specialValues, 35, 2) & SQConnection.JobDateSepA & Mid(specialValues, 37, 2)
                                                    Case SEQUELvariable.ValidVariableTypes.Time
                                                        varValue = Mid(specialValues, 39, 6)
                                                End Select
                                            End If
                                        End If
                                End Select
                            End If
                            ' Quotes are stripped so the special-value tests below see the bare
                            ' value; Qstring values that are not omitted are requoted afterwards.
                            If sqlVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then varValue = StripQuotes(varValue)
                            ' Scripts treat only *OMIT as omission, while other objects also treat
                            ' *ALL and *ANY that way; a variable listing the value as one of its
                            ' own special values keeps it as literal text.
                            If mvarObjectType = ObjectTypeEnum.script Then
                                Select Case Trim(UCase(varValue))
                                    Case "*OMIT"
                                        If sqlVar.isSpecialValue("*OMIT") Or sqlVar.isSpecialValue("*ALL") Or sqlVar.isSpecialValue("*ANY") Then
                                            omitVar = False
                                        Else
                                            omitVar = True
                                        End If
                                    Case Else
                                        omitVar = False
                                End Select
                            Else
                                Select Case Trim(UCase(varValue))
                                    Case "*OMIT", "*ALL", "*ANY"
                                        If sqlVar.isSpecialValue(Trim(UCase(varValue))) Then
                                            omitVar = False
                                        Else
                                            omitVar = True
                                        End If
                                    Case Else
                                        omitVar = False
                                End Select
                            End If
                            ' Flagging empty defaults also turns off every omission.
                            If bFlagEmptyDft Then omitVar = False
                            If omitVar Then
                                varValue = ""
                            Else
                                If sqlVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                                    ' A Qstring value is quoted unless it is one of the variable's
                                    ' special values.
                                    If Not sqlVar.isSpecialValue(varValue) Then varValue = goodQ & varValue & goodQ
                                End If
                            End If
                        End If
                        ' Inside a quoted literal, lone quotes of that kind are doubled while
                        ' pairs are left alone, so "O'Brien" becomes "O''Brien" and "it''s" is
                        ' unchanged.
                        If CBool(IsVariableSingleQuoted(stmt, pos)) Then
                            varValue = Regex.Replace(varValue, "(?<!')'(?!')", "''")
                        ElseIf CBool(IsVariableDoubleQuoted(stmt, pos)) Then
                            varValue = Regex.Replace(varValue, "(?<!"")""(?!"")", """""")
                        End If
                        ' Chr(14) marks where the variable began and is removed only at the very
                        ' end.
                        stmt = Mid(stmt, 1, pos - 1) & Chr(14) & varValue & Mid(stmt, pos + Len(varNameUc))
                        ucStmt = Mid(ucStmt, 1, pos - 1) & Chr(14) & varValue & Mid(ucStmt, pos + Len(varNameUc))
                        ' For an omitted variable, pos is moved to the character before the
                        ' marker, and the omit words next to it are blanked out.
                        If omitVar Then
                            pos = pos - 1
                            If sqlVar.OmitTrailing <> "" Then
                                omitWord = UCase(Trim(sqlVar.OmitTrailing))
                                omitLen = Len(omitWord)
                                ' The trailing scan starts on the marker and always moves at least
                                ' one character, then skips blanks; a matching trailing word is
                                ' replaced by blanks together with the marker and the blanks
                                ' before it.
                                scanPos = pos + 1
                                Do
                                    scanPos = scanPos + 1
                                Loop While Mid(ucStmt, scanPos, 1) = " "
                                If Mid(ucStmt, scanPos, omitLen) = omitWord Then
                                    ucStmt = Mid(ucStmt, 1, pos) & Space(omitLen) & Mid(ucStmt, scanPos + omitLen)
                                    stmt = Mid(stmt, 1, pos) & Space(omitLen) & Mid(stmt, scanPos + omitLen)
                                End If
                            End If
                            If Not String.IsNullOrEmpty(sqlVar.OmitLeading) Then
                                omitWord = UCase(Trim(sqlVar.OmitLeading))
                                omitLen = Len(omitWord)
                                ' The leading scan walks back over blanks from just before the
                                ' marker and requires the whole word to fit before the start of
                                ' the text.
                                scanPos = pos
                                Do While Mid(ucStmt, scanPos, 1) = " "
                                    scanPos = scanPos - 1
                                Loop
                                If scanPos - omitLen + 1 > 0 Then
                                    If Mid(ucStmt, scanPos - omitLen + 1, omitLen) = omitWord Then
                                        ' For "WHERE A = 1 AND &X" with OmitLeading "AND" and
                                        ' value *OMIT, the text before "AND" is right-trimmed and
                                        ' "AND" becomes three blanks, giving "WHERE A = 1"
                                        ' followed by blanks and the marker.
                                        ucStmt = RTrim(Mid(ucStmt, 1, scanPos - omitLen)) & Space(omitLen) & Mid(ucStmt, pos + 1)
                                        stmt = RTrim(Mid(stmt, 1, scanPos - omitLen)) & Space(omitLen) & Mid(stmt, pos + 1)
                                    End If
                                End If
                            End If
                        End If
                        ' The search resumes after the inserted value, so a value that contains
                        ' the variable's own name is not replaced again.
                        pos = pos + Len(varValue)
                    End If
                    varNameUc = Ucase400(sqlVar.VariableName)
                    pos = CShort(InStr(pos, ucStmt, varNameUc))
                Loop
                ' Cleared so that the next variable builds its own value.
                varValue = ""
            End If
        Next
        ' "_&" becomes "&" only after every variable is processed.
        result = Replace(stmt, "_&", "&") & ""
        ' Removing the markers leaves the final statement; the ByRef argument itself is never
        ' assigned.
        result = Replace(result, Chr(14), "")
        Return result
    End Function
    ''' <summary>
    ''' variableIndex is the 1-based position from InStr while Match.Index is 0-based, so the test
    ''' holds when the opening quote lies before the variable's first character and the closing
    ''' quote after it; quotes are paired left to right within one line.
    ''' </summary>
    Private Function IsVariableSingleQuoted(ByVal strsql As String, ByVal variableIndex As Integer)
        Dim MatchCol As MatchCollection
        Dim regexObj As New Regex("'[^'\r\n]*'")
        Dim Match As Match
        MatchCol = regexObj.Matches(strsql)
        For Each Match In MatchCol
            If Match.Index < variableIndex And Match.Index + Match.Length > variableIndex Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Same test as IsVariableSingleQuoted, applied to double-quoted literals.
    ''' </summary>
    Private Function IsVariableDoubleQuoted(ByVal strsql As String, ByVal variableIndex As Integer)
        Dim MatchCol As MatchCollection
        Dim regexObj As New Regex("""[^""\r\n]*""")
        Dim Match As Match
        MatchCol = regexObj.Matches(strsql)
        For Each Match In MatchCol
            If Match.Index < variableIndex And Match.Index + Match.Length > variableIndex Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub EnsureVariables(ByRef sCmd As String)

        'Purpose = This subroutine takes the proposed SQL statement (user command to be issued)
        '          and examines it for "&NAME" type variables that need values.  Code will be sent to
        '          server and the parser returns the variables used by the statement.
        '          Any variables that are in the code but don't exist in the variables collection
        '          are added with default attributes.
        '$Return = None
        '$Parms  = 1
        '          ByRef sCmd
        '$Date   = 1/14/09
        'Offset  = None
        '2010-09-30 this routine does not to return anything to the calling process

        Dim intstmnt As String
        Dim ucCmd As String
        Dim pos As Short
        Dim itl As Short
        Dim rtnLen As Integer
        Dim varnames() As String
        Dim nbr As Short
        Dim cnt As Short
        Dim SvcPgm As Short
        Dim VarName As String
        Dim ns As Short
        Dim exist As Boolean
        Dim Var As SEQUELvariable
        Dim HdwEnq As String

        ' The upper-case copy is only used by IsAVar to check the positions returned from the
        ' server.
        ucCmd = Ucase400(sCmd)

        '*********************************************************************************
        '* Run command to allow parser to get a list of variables used by this statement.

        With SQConnection
            ' The GETTOK queue key includes ObjectMRK and is flushed first, so pieces left from an
            ' earlier request do not mix with this statement.
            HdwEnq = String.Format("V{0}GETTOK", ObjectMRK)
            .DQFlush(HdwEnq)

            '2016-08-03  statement can exceed 15003 bytes, send it in pieces

            itl = Len(sCmd)
            ' The statement goes out in pieces of 2000 characters: 4500 characters are sent as
            ' 2000, 2000 and 500 (cnt 4001, ns = 4500 - 4001 + 1); an empty statement sends
            ' nothing.
            ns = 2000
            For cnt = 1 To itl Step 2000
                If itl - cnt < 2000 Then
                    ns = itl - cnt + 1
                End If

                intstmnt = Mid(sCmd, cnt, ns)
                .DQSndRcv("S", HdwEnq, intstmnt, False)
            Next

            ' Once every piece is queued, GETTOK is called and its token list is read from the
            ' RTNTOK queue into intstmnt.
            intstmnt = "GETTOK    V" & ObjectMRK
            .PgmParm = intstmnt
            .CallPgm("Missing")
            HdwEnq = String.Format("V{0}RTNTOK", ObjectMRK)
            .DQSndRcv("R", HdwEnq, intstmnt, False)
        End With
        '*********************************************************************************
        rtnLen = Len(intstmnt)
        If rtnLen > 0 Then
            ' The reply starts with a 4-digit count, followed by 18-character entries made up of a
            ' 4-digit position, a 4-digit length and a 10-character name.
            nbr = CType(Mid$(intstmnt, 1, 4), Short)
            If nbr = 0 Then Exit Sub  ' There are no variables in the statement
            ' The array is sized by the count, and nbr is then reused as the number of names kept.
            ReDim varnames(nbr - 1)
            nbr = 0
            For cnt = 5 To rtnLen Step 18
                pos = CType(Mid$(intstmnt, cnt + 0, 4), Short)
                ns = CType(Mid$(intstmnt, cnt + 4, 4), Short)
                VarName = "&" & RTrim(Mid$(intstmnt, cnt + 8, 10))
                exist = False
                ' Names already kept are skipped, so each variable is checked and added once.
                For SvcPgm = 0 To nbr - 1
                    If varnames(SvcPgm) = VarName Then
                        exist = True
                    End If
                Next
                If exist = False Then
                    ' When the reported length is longer than the rebuilt "&" name, the position
                    ' is moved one character right before IsAVar checks it.
                    If ns > Len(VarName) Then pos = pos + 1
                    If IsAVar(ucCmd, pos, VarName) Then
                        ' A leading "&&" is reduced to a single "&" before the collection lookup.
                        If Left$(VarName, 2) = "&&" Then VarName = Mid$(VarName, 2)
                        ' Names missing from the collection are added as Name type with length
                        ' "10" and the name itself as the second text value.
                        If SEQUELvariables.Item(VarName) Is Nothing Then
                            '04/19/07 add default values
                            SEQUELvariables.Add(VarName, SEQUELvariable.ValidVariableTypes.Name, CStr(10), VarName, "", "", "", "", "", False, "")
                        End If
                        varnames(nbr) = VarName
                        nbr = nbr + 1
                    End If
                End If
            Next
        End If
    End Sub
    Protected Sub AssembleVspec(ByRef sObjectName As String, ByRef iVspecType As VspecTypeEnum)
        Dim Buf2 As String
        Dim lenBuf As String
        ' The object name is padded or cut to 10 characters to form the VSPEC queue key, which is
        ' flushed before sending.
        Buf2 = Left$(sObjectName & Space(10), 10) & "VSPEC "
        SQConnection.DQFlush(Buf2)

        Dim V As SEQUELvariable
        Dim vc As Short
        Dim pl As String
        Dim l As Short
        Dim ucSQLstmt As String
        Dim i As Short
        Dim lenSQLstmt As Short
        Dim Msg As String
        ucSQLstmt = Ucase400(mvarSQLstmt)

        pl = ""
        For i = 1 To SEQUELvariables.count
            V = SEQUELvariables.Item(i)
            ' Script specs take every variable, while others take only variables whose upper-case
            ' name occurs anywhere in the upper-case statement.
            If iVspecType = VspecTypeEnum.CrtScriptVspec Or InStr(ucSQLstmt, Ucase400(V.VariableName)) > 0 Then
                ' Each entry is a parenthesised group: name, type, length, prompt, default,
                ' integrity rule, two omit words and extended help.
                pl = pl & "(" & V.VariableName & " " & V.VariableTypeA & " "

                'length like nn,m - decimals go into a separate field
                lenBuf = V.Length
                ' A length "9,2" becomes "9 2", and a length without decimals such as "10" becomes
                ' "10 *N".
                If InStr(lenBuf, ",") > 0 Then
                    Mid$(lenBuf, InStr(lenBuf, ","), 1) = " "
                Else
                    lenBuf = lenBuf & " *N"
                End If
                pl = pl & lenBuf

                pl = pl & " " & SglQuote(V.PromptText) & " " & SglQuote(V.DefaultValue) & " " & SglQuote(V.IntegrityRule)    'v3 Integrity Rules
                ' Omit words are sent only for a view spec, and the other spec types get two empty
                ' groups.
                If iVspecType = VspecTypeEnum.CrtViewVspec Then
                    pl = pl & " " & SglQuote(V.OmitLeading) & " " & SglQuote(V.OmitTrailing)
                Else
                    pl = pl & " () ()"
                End If
                pl = pl & " " & SglQuote(V.ExtendedHelp) & ")"
            End If
        Next
        vc = Len(pl)
        ' Over 9000 characters a warning box is shown and then an error is raised, so nothing is
        ' sent.
        If vc > 9000 Then
            Msg = "Size limit of variable definitions exceeded. Total size of all definitions must be less than 9000 characters. Current size is " & vc & " characters."
            safeMsgBox(Msg, MsgBoxStyle.Exclamation, "Create View", Nothing, Nothing, Enum_msgType.WarningMsg)
            Err.Raise(-2147211505, "SEQUELObject.AssembleVspec", "VARSPECS parameter size too large.")
        End If

        lenSQLstmt = 2000
        ' The spec is queued in 2000-character pieces, just as EnsureVariables sends its
        ' statement.
        For l = 1 To vc Step 2000
            If vc - l < 2000 Then lenSQLstmt = vc - l + 1
            ucSQLstmt = Mid$(pl, l, lenSQLstmt)
            SQConnection.DQSndRcv("S", Buf2, ucSQLstmt, False)
        Next
    End Sub
    Public Function AutoJoin(ByRef TableList() As String) As String
        Dim i As Short
        Dim tmpstr As String
        ' 320 blanks hold 32 table names in 10-character slots.
        tmpstr = Space(320)
        ' Element 0 of TableList is never read.
        For i = 1 To UBound(TableList)
            'Eliminate duplicates
            Dim j As Short
            For j = 1 To i - 1
                ' Later duplicates are blanked in the caller's array itself, with the comparison
                ' ignoring case.
                If StrComp(TableList(i), TableList(j), CompareMethod.Text) = 0 Then
                    TableList(i) = ""
                    Exit For
                End If
            Next
            If lenb(TableList(i)) > 0 Then
                Dim k As Short
                ' k keeps its value across loop passes because it has no initializer, so it counts
                ' the tables kept and picks the next free slot.
                k = k + 1
                Mid$(tmpstr, ((k - 1) * 10) + 1) = TableList(i)
            End If
        Next
        Dim Buf2 As String
        Buf2 = "AUTOJOIN  TABLES"
        With SQConnection
            ' The table list goes out on the TABLES queue, and after AUTOJOIN runs, the JOIN reply
            ' overwrites tmpstr, which is returned as is.
            Call .DQSndRcv("S", Buf2, tmpstr, False)
            .PgmParm = "AUTOJOIN  "
            .CallPgm("Missing")
            Buf2 = "AUTOJOIN  JOIN  "
            Call .DQSndRcv("R", Buf2, tmpstr, False)
        End With
        Return tmpstr
    End Function
    '5/6/14 Start Multiple SQL Clauses
    Public Function SQLclause(ByVal iclause As SQLClauseType) As String
        ' Any error is swallowed, and whatever tmpstr holds at that point is returned, empty by
        ' default.
        On Error Resume Next
        Dim tmpstr As String = ""
        'Do Not Extract clauses for procedures and programs.
        If ObjectReturnType = ObjectTypeEnum.script Then Return ""
        GetObjectDef(False)
        If ParseLocal Then
            SqlStmtReFmt()
            ' xFmt is indexed by the clause number plus one.
            If Not xFmt(CType(iclause + 1, Short)) Then
                tmpstr = xFmt.GetClause(CType(iclause + 1, Short))
            End If
        End If
        If Not ParseLocal Then
            ' A zero start for clause 0 is taken to mean the clause table has not been built yet.
            If mvarSQLclStart(0) = 0 Then   'Make sure SqlStmtReFmt has been called.
                SqlStmtReFmt()
            End If
            ' A zero start marks an empty clause; otherwise the clause is cut from the statement
            ' by its stored start and length.
            If mvarSQLclStart(iclause) = 0 Then Return tmpstr   '     Empty clause
            tmpstr = Mid$(mvarSQLstmt, mvarSQLclStart(iclause), mvarSQLclLen(iclause))
        End If
        Return tmpstr
    End Function
    '5/6/14 End Multiple SQL Clauses
End Class
