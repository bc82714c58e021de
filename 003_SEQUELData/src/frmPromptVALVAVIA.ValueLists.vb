Imports Microsoft.VisualBasic.Compatibility
Imports SEQUEL.Data.SEQUELobject

Imports System.Globalization.CultureInfo
Imports System.Text.RegularExpressions

Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form

    Private WithEvents popupForm As frmPromptMultiselect
    Private WithEvents dblistObj As SEQUELobject

    ''' <summary>
    ''' load list from view
    ''' </summary>
    Private Function getListFromView(ByRef dbList As Object, ByRef cboIndex As Short) As String()

        Dim fileName As String
        Dim libName As String
        Dim ltrs() As String
        Dim whereStmt As String
        Dim descCol As String
        Dim listCnt As Integer, doneFlag As Boolean
        Dim ltrEntry As String
        Dim selStr As String
        Dim descStr As String
        Dim ListData As String()
        Dim fld1Idx As Short
        Dim fld2Idx As Short
        Dim foundFlag As Boolean
        Dim lastfldIdx As Short, matchFound As Boolean
        Dim JDEselPromptOpt As Boolean

        getListFromView = Nothing
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        fld1Idx = -1
        fld2Idx = -1

        '       Parse the database argument to get the
        '       file/view name and the optional libname
        Dim fldCnt As Short = modCommon.safeUbound(dbList)

        If fldCnt = 0 Then GoTo skipView        ' no db specified

        Dim chr17 As String
        ' "/" separates library and file for *SEQUEL syntax or the *LOCALSYS database. Everything
        ' else uses ".".
        If tmpViewObj.Syntax = "*SEQUEL" Or tmpViewObj.DataBase = "*LOCALSYS" Then chr17 = "/" Else chr17 = "."

        ' "LIB/FILE" gives both library and file. A bare name is looked up in *LIBL.
        ltrs = Split(dbList(0), "/")
        If modCommon.safeUbound(ltrs) = 1 Then
            libName = "*LIBL"
            fileName = ltrs(0)
        Else
            libName = ltrs(0)
            fileName = ltrs(1)
        End If

        ' Check for list member
        Dim ListPos As Short = InStr(fileName, "(")
        Dim listMember As String = ""
        If ListPos > 0 Then
            listMember = Mid(fileName, ListPos + 1)
            listMember = Strings.Left(listMember, Len(listMember) - 1)  ' remove trailing ")
            fileName = Strings.Left(fileName, ListPos - 1)              ' remove member stuff
        End If

        ' Check for 2nd field
        If fldCnt >= 2 Then
            ltrEntry = dbList(1)
            ListPos = InStr(ltrEntry, ";")
            If ListPos > 0 Then
                descStr = Trim(Strings.Left(ltrEntry, ListPos - 1))
                selStr = Trim(Mid(ltrEntry, ListPos + 1))
            Else
                descStr = Trim(ltrEntry)
                selStr = Trim(ltrEntry)
            End If

        End If

        '       Retrieve the where clause if passed
        If fldCnt >= 3 Then
            whereStmt = dbList(2)
            varData(cboIndex).DBlistFilter = whereStmt
        End If

        '       Check for unresolved variables
        If InStr(whereStmt, "&") <> 0 Then
            If Me.Visible Then
                whereStmt = varData(cboIndex).DBlistFilterMerged
                If whereStmt = "" Then
                    whereStmt = varData(cboIndex).DBlistFilter
                End If
            Else
                ReDim ListData(0)
                ListData(0) = ""
                getListFromView = CType(Compatibility.VB6.CopyArray(ListData), String())
                GoTo skipView
            End If
        End If

        '       See if view
        Dim usingView As Boolean = False

        ' A user space with no member is run as a stored view. If neither a view nor a file
        ' exists, local databases skip the query and others still build SQL.
        If modCommon.ObjectExists(tmpViewObj.SEQUELconnection, fileName, libName, "*USRSPC", "", False) And lenb(listMember) = 0 Then
            usingView = True
        ElseIf Not modCommon.ObjectExists(tmpViewObj.SEQUELconnection, fileName, libName, "*FILE", "", False) Then
            If tmpViewObj.DataBase = "*LOCAL" Or tmpViewObj.DataBase = "*SEQUEL" Or tmpViewObj.DataBase = "*LOCALSYS" Then
                GoTo skipView
            End If
        End If

        If usingView Then
            dblistObj = tmpViewObj.SEQUELconnection.SEQUELobjects.Add(libName, fileName, SEQUELobject.ObjectTypeEnum.View)
            dblistObj.ExecUniqueKeyA = "*NONE"
        Else
            '       Create a new view object
            dblistObj = tmpViewObj.SEQUELconnection.SEQUELobjects.Add("", "", SEQUELobject.ObjectTypeEnum.View)
            dblistObj.DataBase = tmpViewObj.DataBase
            dblistObj.Syntax = tmpViewObj.Syntax
            dblistObj.RunUsingSQL = 1                 ' set to use the preformatted SQL stmts
            dblistObj.ExecUniqueKeyA = "*NONE"          ' make sure we don't conflict with potential existing exec

            ' Set flag if relative column numbers in SEQdblist object are used; we'll replace by actual column names
            If modCommon.IsInteger(descStr) Or modCommon.IsInteger(selStr) Then
                dblistObj.sqlStmt = "select * FROM " & libName & chr17 & fileName
                If lenb(listMember) > 0 Then
                    dblistObj.sqlStmt = dblistObj.sqlStmt & "(" & listMember & ")"
                End If
                dblistObj.sqlStmt = dblistObj.sqlStmt & " " & fileName

                ' Replace relative column numbers by actual column names
                If modCommon.IsInteger(descStr) AndAlso CDbl(descStr) > 0 AndAlso CDbl(descStr) <= dblistObj.SEQUELcolumns.Count(False) Then
                    descStr = dblistObj.SEQUELcolumns.Item(descStr, False).ColumnName
                End If
            End If

            If modCommon.IsInteger(selStr) Then
                If CDbl(selStr) > 0 And CDbl(selStr) <= dblistObj.SEQUELcolumns.Count(False) Then
                    selStr = dblistObj.SEQUELcolumns.Item(selStr, False).ColumnName
                End If
            End If

            If selStr <> descStr Then
                ltrEntry = descStr & ", " & selStr
                fld1Idx = 0
                fld2Idx = 1
            Else
                ltrEntry = descStr
                fld1Idx = 0
                fld2Idx = 0
            End If

            '           Add build the SQL statement to dblist on the description / selection fields
            '           NOTE:  this was more efficient than a select distinct  on the name of the fields.
            '           sequence is select disinct(desc) disinct(sel)
            dblistObj.sqlStmt = "select distinct " & ltrEntry & " FROM " & libName & chr17 & fileName
            If lenb(listMember) > 0 Then
                dblistObj.sqlStmt = dblistObj.sqlStmt & "(" & listMember & ")"
            End If
            dblistObj.sqlStmt = dblistObj.sqlStmt & " " & fileName
            ' This is an ordinal sort on the selection column: column 2 when it differs from the
            ' description, otherwise column 1.
            dblistObj.sqlStmt = dblistObj.sqlStmt & " ORDER BY " & CStr(fld2Idx + 1)
        End If

        If lenb(descStr) = 0 Then
            fld1Idx = 0
            fld2Idx = 0
        End If

        ' Only a stored view leaves these at -1. ResultIndex is one-based, hence the subtraction.
        If fld1Idx = -1 Then fld1Idx = CType(dblistObj.SEQUELcolumns.Item(descStr, False).ResultIndex - 1, Short) ' 20131114 factor fld index
        If fld2Idx = -1 Then fld2Idx = CType(dblistObj.SEQUELcolumns.Item(selStr, False).ResultIndex - 1, Short)

        '       Hope this handles the problem where column names are identical
        If fld1Idx = -1 Then fld1Idx = 0
        If fld2Idx = -1 Then fld2Idx = 0

        '       Add extra filter conditions from picklist
        If lenb(whereStmt) > 0 Then
            Dim qry As String
            With dblistObj
                qry = .SQLclause(SQLClauseType.clselect) & " "
                qry = qry & .SQLclause(SQLClauseType.clfrom) & " "
                qry = qry & .SQLclause(SQLClauseType.cljoin) & " "
                If .SQLclause(SQLClauseType.clwhere) <> "" Then
                    qry = qry & .SQLclause(SQLClauseType.clwhere) & " AND "
                Else
                    qry = qry & "WHERE "
                End If
                qry = qry & whereStmt & " "
                qry = qry & .SQLclause(SQLClauseType.clgroup) & " "
                qry = qry & .SQLclause(SQLClauseType.clhaving) & " "
                qry = qry & .SQLclause(SQLClauseType.clunion) & " "
                qry = qry & .SQLclause(SQLClauseType.clorder) & " "

                .RunUsingSQL = 1
            End With
            dblistObj.sqlStmt = qry
        End If

        ' This must be cleared before Run. A path left over from an earlier list would end the
        ' wait loop at once and read stale results.
        dblistDataPath = ""
        dblistObj.ObjectAction = ObjectActionEnum.RunObject
        getListFromViewFlag = True  ' turn on remote communication tracking


        JDEselPromptOpt = False
        ' With a single column on a database type starting with *JDE (case-insensitive), the
        ' statement is wrapped in PROMPT_STATEMENT and syntax checking is turned off. If the
        ' result then has more than one column, the first two become description and selection.
        If fld1Idx = fld2Idx Then
            If Not tmpViewObj.DatabaseType Is Nothing AndAlso tmpViewObj.DatabaseType.ToString.StartsWith("*JDE", True, CurrentCulture) Then
                JDEselPromptOpt = True
                dblistObj.DisableSyntaxChecking = True
                dblistObj.sqlStmt = String.Format("PROMPT_STATEMENT({0})", dblistObj.sqlStmt)

            End If
        End If

        dblistObj.Run(0, False)
        ' The path is cleared just before Run, so this loop waits for a result to arrive. Sleep
        ' plus DoEvents keeps the message loop running, which lets the result be delivered while
        ' this method waits on the UI thread.
        While lenb(dblistDataPath) = 0
            modCommon.Sleep(1)                ' give the thread generating the query results a chance to execute
            System.Windows.Forms.Application.DoEvents()
        End While

        ' "9999" in place of a path marks a failed run.
        If dblistDataPath = "9999" Then GoTo viewError

        '       Skip the first "n" records that contain column headings
        Dim idx As Short
        ' The first three records hold column headings and are discarded.
        For idx = 1 To 3
            Dim varListData As Object
            varListData = dblistObj.GetRecord(dblistDataPath)
        Next

        If JDEselPromptOpt Then
            If dblistObj.SEQUELcolumns.Count(False) > 1 Then
                fld1Idx = 0
                fld2Idx = 1
            End If
        End If

        '       Allow for up to 10,000 rows (?)
        ReDim ListData(0)
        ReDim varData(cboIndex).Data(1)

        Dim descIsItem As Boolean = False
        Dim selIsItem As Boolean = False

        ' Values in numeric, rational and binary columns are unformatted before they are compared
        ' or stored.
        Select Case dblistObj.SEQUELcolumns.Item(fld1Idx + 1, False).ColumnType
            Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY
                descIsItem = True
        End Select
        Select Case dblistObj.SEQUELcolumns.Item(fld2Idx + 1, False).ColumnType
            Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY
                selIsItem = True
        End Select

        Dim Sequel_d_ts As Boolean = False
        Dim Sequel_s_ts As Boolean = False
        ' On SQL Server, timestamp values keep only their first 10 characters.
        If dblistObj.DatabaseType = "*SQLSERVER" Then
            If dblistObj.SEQUELcolumns.Item(fld1Idx + 1, False).ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_TIMESTAMP Then Sequel_d_ts = True
            If dblistObj.SEQUELcolumns.Item(fld2Idx + 1, False).ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_TIMESTAMP Then Sequel_s_ts = True
        End If

        ' Reading ends when GetRecord returns anything other than a string, or when the count cap
        ' below is reached.
        Do While Not doneFlag
            Dim varListData As Object
            varListData = dblistObj.GetRecord(dblistDataPath)

            ' Check for valid data
            If VarType(varListData) = VariantType.String Then
                Dim ltrs1() As String
                '                   Take first 2 sections from beginning
                ltrs1 = Split(varListData, vbTab)

                '                   Truncate the timestamp
                If Sequel_s_ts Then ltrs1(fld2Idx) = Strings.Left(ltrs1(fld2Idx), 10)
                If Sequel_d_ts Then ltrs1(fld1Idx) = Strings.Left(ltrs1(fld1Idx), 10)

                '                   Remove commas from numbers *27208
                If selIsItem Then If ltrs1(fld2Idx).Length > 0 Then ltrs1(fld2Idx) = modCommon.unformatNumericVal(ltrs1(fld2Idx))
                If fld1Idx <> fld2Idx Then If descIsItem Then If ltrs1(fld1Idx).Length > 0 Then ltrs1(fld1Idx) = modCommon.unformatNumericVal(ltrs1(fld1Idx))


                Dim selValue As String = ltrs1(fld2Idx)

                ' On a *JDE prompt, a lone "." in the first row counts as blank.
                If JDEselPromptOpt AndAlso listCnt = 0 Then
                    If Trim(selValue) = "." Then selValue = ""
                End If

                ' don't allow null to be added as a value
                Dim tmpSelVal As String = Trim(selValue)
                If lenb(tmpSelVal) = 0 Then
                    selValue = "(blank)"
                Else
                    selValue = RTrim(selValue)
                End If

                '   Only add new list data items
                '   sequel2.m b option 41 creates a list with blank entries so skip any
                '   value that starts with a control character
                If lenb(selValue) > 0 Then
                    foundFlag = True
                    lastfldIdx = listCnt
                    ' A row is a duplicate only when both the selection and the description match,
                    ' compared case-sensitively. The same selection with a different description
                    ' gives two entries.
                    For idx = 0 To lastfldIdx
                        If StrComp(ListData(idx) & varData(cboIndex).Data(idx), selValue & ltrs1(fld1Idx), CompareMethod.Binary) = 0 Then
                            foundFlag = False
                            Exit For
                        End If
                    Next
                    ' The first accepted row fills slot 0 without advancing listCnt, and
                    ' matchFound makes every later row advance it first. Data is kept one slot
                    ' longer than ListData. For example, three distinct rows give listCnt 2,
                    ' ListData(0 To 2) and Data(0 To 3).
                    If foundFlag Then
                        If matchFound Then
                            listCnt = listCnt + 1
                            ReDim Preserve ListData(listCnt)
                        End If
                        ReDim Preserve varData(cboIndex).Data(listCnt + 1)
                        matchFound = True
                        ListData(listCnt) = selValue
                        Dim tmpVal As String = Trim(ltrs1(fld1Idx))
                        If lenb(tmpVal) = 0 Then
                            ltrs1(fld1Idx) = "(blank)"
                        End If
                        varData(cboIndex).Data(listCnt) = ltrs1(fld1Idx)
                    End If
                End If

                ' Put an arbitrary limit on the number of table elements
                If listCnt > 10000 Then doneFlag = True
            Else
                doneFlag = True
            End If
        Loop
        getListFromView = CType(Compatibility.VB6.CopyArray(ListData), String())
        varData(cboIndex).DBlistCurrent = True
        GoTo skipView

viewError:
        On Error Resume Next
        Dim errStr As String
        errStr = "frmPromptVALVAVIA_getListFromView error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(errStr, True)
        If usingView Then
            errStr = "Running View " & libName & "/" & fileName & " field " & descCol
            DebugPrint(errStr, True)
        Else
            errStr = "SQL:" & dblistObj.sqlStmt
            DebugPrint(errStr, True)
        End If

        ' clean up if error
skipView:
        ' An empty result still yields a one-item list holding "<No Values Returned>" in both
        ' arrays.
        If modCommon.safeUbound(ListData) = 0 Then
            ReDim ListData(0)
            ReDim varData(cboIndex).Data(1)
            ListData(0) = "<No Values Returned>"
            varData(cboIndex).Data(0) = "<No Values Returned>"
            getListFromView = CType(Compatibility.VB6.CopyArray(ListData), String())
            varData(cboIndex).DBlistCurrent = True
        End If

        ' This runs on every path, including errors. It removes the temporary object from the
        ' connection and clears the tracking flag.
        On Error Resume Next
        dblistObj.SEQUELconnection.SEQUELobjects.Remove(dblistObj.ObjectID)
        dblistObj = Nothing
        getListFromViewFlag = False ' turn off remote communication tracking
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Function

    ' 20140108 This is a modified wrapper routine
    Private Function replaceVariableVals(ByVal Str_Renamed As String) As String
        On Error GoTo L0

        Dim obj As SEQUELvariable
        For Each obj In tmpViewObj.SEQUELvariables
            '   20131203
            '   Check for *ALL in the variable value
            Dim varVal As String = obj.VariableValue
            ' If a referenced variable holds *ALL or *OMIT and isSpecialValue says no, the whole
            ' string comes back blank.
            If StrComp(varVal, "*ALL", vbTextCompare) = 0 Or StrComp(varVal, "*OMIT", vbTextCompare) = 0 Then
                If Not obj.isSpecialValue(varVal) Then
                    '           Check if variable name is in field value
                    If InStr(1, Str_Renamed, obj.VariableName, vbTextCompare) > 0 Then
                        '               Return blank string since *ALL 
                        Return ("")
                    End If
                End If
            End If

            ' Replacement is case-insensitive, covers every occurrence, and follows the order of
            ' the variables collection.
            Str_Renamed = Replace(Str_Renamed, obj.VariableName, varVal, 1, -1, CompareMethod.Text)
        Next

        Return (Str_Renamed)

' On error the result is Nothing.
L0:
        Dim errStr As String
        errStr = "frmPromptVALVAVIA_replaceVariableVals error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(errStr, True)
        Exit Function

    End Function

    Private cn As Boolean

    ''' <summary>
    ''' resolves dependencies in DB list variables
    ''' </summary>
    Private Sub resolveDBlistDependencies()
        On Error GoTo L0

        If cn = True Then Exit Sub '* to keep this code from running again if the recursion below is changing values
        cn = True '* to keep this code from running again if the recursion below is changing values

        If PromptedVarCnt <= 0 Then GoTo cleanup

        ' Loop through all variables to see which ones are dblist variables that have been affected by
        ' the value of the variable that was just changed.

        Dim i, idx As Short
        For i = 1 To PromptedVarCnt
            ' This refreshes on each pass, so a value changed by a reload earlier in this same
            ' loop is seen when later filters are checked.
            SetVariableValues(tmpViewObj, False) '* to keep the object values updated for the recursion
            If varData(i).DBlistFlag Then
                If lenb(varData(i).DBlistFilter) > 0 Then

                    '12.1.0.4 had changed to call fullListboxResolution and exit. now changed to only partialResolve.  checks for dependancy inside function

                    Dim tmpStr As String = varData(i).DBlistFilter
                    ' If all variables are set then merge
                    Dim mergeFlag As Boolean = True

                    ' The filter is merged only when every other prompted variable named in it has
                    ' a value. Otherwise the filter stays unmerged and the list keeps its old
                    ' contents.
                    For idx = 1 To PromptedVarCnt
                        If idx <> i Then
                            ' check if variable name is in select expression
                            If isVariableInStmt(varData(idx).VarName, varData(i).DBlistFilter) Then
                                If lenb(tmpViewObj.SEQUELvariables.Item(varData(idx).VarName).VariableValue) > 0 Then
                                Else
                                    mergeFlag = False
                                    Exit For
                                End If
                            End If
                        End If
                    Next idx
                    If mergeFlag Then
                        '                   Merge the variables into the string
                        tmpStr = Trim(tmpViewObj.MergeString(tmpStr, True, False))

                        '                   Check if the old one is same as new
                        If StrComp(tmpStr, varData(i).DBlistFilterMerged, vbTextCompare) <> 0 Then

                            varData(i).DBlistFilterMerged = tmpStr
                            cboValue(i).Text = ""            '* take out the current selection
                            txtValue(i).Text = ""            '* take out the current selection

                            cboValue(i).Items.Clear()   ' remove the preexisting list
                            LoadCboValues(tmpViewObj.SEQUELvariables.Item(varData(i).VarName), i) ' and reload from the database
                        End If

                    End If
                End If

            End If

        Next

        'bug 830 added cleanup line
cleanup:
        ' The re-entry flag must be cleared on every exit, including the error path, or no later
        ' change would resolve dependencies again.
        cn = False
        Exit Sub
L0:
        cn = False
        Dim errStr As String
        errStr = "frmPromptVALVAVIA_resolveDBlistDependencies error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(errStr, True)
        Exit Sub

    End Sub

    ''' <summary>
    ''' adds q" to beginning or end of value if not wrapping it. 
    ''' </summary>
    Private Function fixQstringVal(ByVal s As String) As String

        ' *OMIT and *ALL pass through without quote marks.
        If StrComp(s, "*OMIT", vbTextCompare) = 0 Or StrComp(s, "*ALL", vbTextCompare) = 0 Then Return s
        ' adds q" to beginning or end of value if not wrapping it. 
        ' got rid of regular expression since the escape characters messed things up
        ' and special q prefixes are valid.
        Dim rslt As String = Strings.Left(s & " ", 1)
        Select Case rslt
            Case goodQ
            Case badQ
                s = goodQ & Mid(s, 2)
            Case Else
                s = goodQ & s
        End Select
        ' A one-character result holds only the opening mark, so a closing one is appended rather
        ' than sharing it.
        If Len(s) > 1 Then
            rslt = Strings.Right(s, 1)
            Select Case rslt
                Case goodQ
                Case badQ
                    s = Strings.Left(s, Len(s) - 1) & """"
                Case Else
                    s = s & goodQ
            End Select
        Else
            s = s & goodQ
        End If

        Return (s)

    End Function

    ''' <summary>
    ''' If command is not found, return empty string
    ''' else replace any new line chrs with a space
    ''' </summary>
    Private Function extractRule(ByRef strRule As String, ByRef varRule As String) As String

        Dim skipPos As Short
        Dim cnt As Short
        Dim tmpRule As String
        Dim tmpVar As String
        Dim scanPos As Short

        tmpVar = varRule
        ' The rule is searched for in a copy with quoted text cleared, so names and parentheses
        ' inside quotes are ignored. The positions found are then applied to varRule, so they line
        ' up only if the clearing keeps the length.
        tmpRule = modCommon.ClearQuotedStrings(tmpVar, "", False, True)

        ' The match is case-insensitive and also hits the end of a longer name. When nothing is
        ' found, the result is Nothing.
        skipPos = InStr(1, tmpRule, strRule & "(", CompareMethod.Text)
        If skipPos = 0 Then Exit Function

        ' 20131003 Added loop to scan for parantheses
        cnt = 1
        skipPos = skipPos + Len(strRule) + 1

        ' Parentheses are depth-counted. Example: rule "IF" on "IF(A(1),B)" starts at 4, closes at
        ' 10, and returns "A(1),B". When the parentheses are unbalanced, the rest of the string is
        ' returned.
        For scanPos = skipPos To Len(tmpRule)
            Select Case safeMid(tmpRule, scanPos, 1)
                Case ")"
                    cnt = cnt - 1
                Case "("
                    cnt = cnt + 1
                Case Else
            End Select

            If cnt = 0 Then Exit For
        Next scanPos

        extractRule = safeMid(varRule, skipPos, scanPos - skipPos)

    End Function

    ''' <summary>
    ''' return true if variable is in statement.
    ''' </summary>
    ''' <param name="VarName">variable name (p1, p2, etc.)</param>
    ''' <param name="Stmt">statement to search for &variable name</param>
    Public Function isVariableInStmt(ByRef VarName As String, ByVal stmt As String) As Boolean

        On Error GoTo L0

        Dim varPos As Short
        Dim startPos As Short
        Dim varPref As String


        ' 20131001 Added check for following character between 0-9 or a-z

        startPos = 1
        varPos = 9999

        ' added three spaces to string so 4th char from back don't find a
        ' match - appears that Sequel has SPACE needed between variables
        stmt = stmt & "   "

        ' Check fo &VAR references first
        varPref = "&" & VarName
        Dim fchar As Short
        While varPos > 0
            varPos = InStr(startPos, stmt, varPref, vbTextCompare)

            If varPos > 0 Then
                startPos = varPos + Len(varPref)
                fchar = Asc(Mid(stmt, startPos, 1))
                ' A match counts unless the next character is ASCII 65-90 or 93-122. Digits end
                ' the name, so "&P1" is found in "&P12".
                If (fchar > 64 And fchar < 91) Or (fchar > 92 And fchar < 123) Then
                Else
                    Return (True)
                End If
            End If
        End While

        ' take out comments also
        startPos = 1
        varPos = 999

        'added 1-1-3 to tell leftmost() not to remove chr(12) which is needed
        'to keep linenumber count accurate.
        stmt = Replace(stmt, vbCrLf, vbCrLf & ControlChars.FormFeed)

        stmt = modCommon.ClearQuotedStrings(stmt, "", False, True)

        If Len(VarName) > 0 Then
            ' This pass looks for the bare name outside quoted text. Only the following character
            ' is checked, so a name at the end of a longer word also matches.
            While varPos > 0
                varPos = InStr(startPos, stmt, VarName, vbTextCompare)

                If varPos > 0 Then
                    startPos = varPos + Len(VarName)
                    fchar = Asc(Mid(stmt, startPos, 1))
                    If (fchar > 64 And fchar < 91) Or (fchar > 92 And fchar < 123) Then
                    Else
                        Return (True)
                    End If
                End If
            End While
        End If

        Exit Function

' Errors are logged and the result is False.
L0:
        Dim errStr As String
        errStr = "frmPromptVALVAVIA_isVariableInStmt error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(errStr, True)
        errStr = "    stmt = " & stmt
        DebugPrint(errStr, True)
        errStr = "    variable = " & VarName
        DebugPrint(errStr, True)
        Exit Function

    End Function

    Private Function stripQuotesIfNeeded(ByRef Str_Renamed As String, ByRef Idx As Short) As String
        Dim obj As SEQUELvariable
        obj = tmpViewObj.SEQUELvariables.Item(Val(txtValue(Idx).Tag))

        ' Quotes are removed for a single-select Qstring variable, or for a multi-select whose
        ' list data is quoted.
        If (obj.VariableType = SEQUELvariable.ValidVariableTypes.Qstring And checkMulti(Idx) = False) Or (checkMulti(Idx) = True And listDataQuoted(Idx) = True) Then
            Return (modCommon.StripQuotes(Str_Renamed))
        Else
            Return (Str_Renamed)
        End If

    End Function

    ''' <summary>
    ''' count total and decimal digits given a string.
    ''' </summary>
    ''' <param name="val">val to count digits of</param>
    ''' <param name="wholeDigits">number of whole digits</param>
    ''' <param name="decimalDigits">number of decimal digits</param>
    Private Function getTotalDigits(ByVal val As String, ByRef wholeDigits As Short, ByRef decimalDigits As Short) As Integer

        Dim decimalChr As String
        ' 1.1 is converted to text with the current culture, so character 2 is the locale's
        ' decimal separator.
        decimalChr = Mid(1.1, 2, 1)

        Dim i As Short
        Dim chr As String
        Dim isDecimal As Boolean

        ' Counts are added to the ByRef arguments, so callers must pass zeros. Characters other
        ' than digits and the separator are skipped. Example with "." as separator: "1234.56"
        ' gives 4 and 2 and returns 6.
        For i = 1 To Len(val)
            chr = Mid(val, i, 1)
            If chr = decimalChr Then
                isDecimal = True
            ElseIf modCommon.IsInteger(chr) Then
                If isDecimal Then
                    decimalDigits = decimalDigits + 1
                Else
                    wholeDigits = wholeDigits + 1
                End If
            End If
        Next i

        Return (wholeDigits + decimalDigits)

    End Function

    ''' <summary>
    ''' The picker is created hidden, with the text box's position and width. The function always
    ''' returns Nothing.
    ''' </summary>
    Private Function loadDateControl(ByVal i As Integer) As Object
        'load date control - 4-1-2008
        Dim tmpDte As HSDateTimePicker

        ReDim Preserve Me.dteValue(i)
        tmpDte = New HSDateTimePicker
        tmpDte.Name = "dteValue" & PromptedVarCnt
        tmpDte.Width = txtValue(CShort(i)).Width
        tmpDte.Top = txtValue(i).Top
        tmpDte.Left = txtValue(i).Left
        tmpDte.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        tmpDte.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        picPrompt.Controls.Add(tmpDte)
        tmpDte.Visible = False
        AddHandler tmpDte.ValueChanged, AddressOf dteValue_ValueChanged
        AddHandler tmpDte.FormatChanged, AddressOf dteValue_FormatChanged
        AddHandler tmpDte.Leave, AddressOf dteValue_Leave
        Me.dteValue(i) = tmpDte
        Return Nothing
    End Function

    Private Sub showMultiSelectList(ByVal Index As Integer)
        ' This is the screen point just below the combo box.
        Dim p As Point = picPrompt.PointToScreen(New System.Drawing.Point(Me.cboValue(CShort(Index)).Left, Me.cboValue(CShort(Index)).Bottom))
        Dim NumItems As Short

        Dim height As Long

        Try
            'load multiselect list
            setupMultiselectList(Index)
            Dim lst As CheckedListBox = popupForm.lstValues
            popupForm.ShowingIndex = CShort(Index)
            NumItems = cboValue(CShort(Index)).Items.Count
            If NumItems > Me.cboValue(CShort(Index)).MaxDropDownItems Then
                NumItems = Me.cboValue(CShort(Index)).MaxDropDownItems
            End If
            ' One row is added to the visible item count. Example: 20 items, MaxDropDownItems 8
            ' and ItemHeight 15 give 135.
            height = (NumItems + 1) * Me.cboValue(CShort(Index)).ItemHeight
            popupHelper = New vbAccelerator.Components.Controls.PopupWindowHelper()
            popupHelper.AssignHandle(Me.Handle)
            popupForm.lstValues.Width = Me.cboValue(CShort(Index)).Width
            popupForm.lstValues.Height = height
            popupHelper.ShowPopup(Me, popupForm, p)
            lst = Nothing

        Catch ex As Exception
            Dim tmp_Error As String = "frmPromptVALVAVIA_showMultiSelectList error: " & ex.Message.ToString

            DebugPrint(tmp_Error, True)

        End Try
    End Sub

End Class
