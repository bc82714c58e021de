' Loads the stored definition of a view into the SEQUELobject and prepares it for describing.
' GetViewDep asks the host program, through the GETVDEP command, for the view behind the object.
' It then calls GetViewDef, which either applies connection defaults for ad hoc statements or runs
' VIEWDEF to obtain a marker value. GetViewExecAtr uses that marker (shared in mvarMrkValue) to
' read execution attributes over the data queue, and calls GetViewParms to read one record per
' view variable. DescribeView later describes the view's columns, building a temporary QTEMP view
' when the statement has variables or must be run as SQL.
Option Strict Off
Option Explicit On

#If Not WebVersion Then
Imports SEQUEL.Common.Images
Imports Microsoft.Win32
#End If
Imports SEQUEL.Common.Utilities
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Threading
Imports IBM.Data.DB2.iSeries
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Newtonsoft.Json

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject
#Region "Declarations"


#End Region

#Region "Get Procedures"

    ''' <summary>
    ''' The Static flag lives per object and is set but never cleared here, so after the first call
    ''' only ForceRefresh gets past the check.
    ''' </summary>
    Private Sub GetViewDef(Optional ByVal ForceRefresh As Boolean = False)
        Static InGetViewDef As Boolean

        If Not ForceRefresh Then
            If InGetViewDef Then Exit Sub
        End If

        InGetViewDef = True

        Dim strCmd As String
        Dim strName As String

        With SQConnection

            ' Ad hoc statements have no view name or run as QTEMP/SQLEXEC, so nothing is read from
            ' the host; connection defaults are applied instead, and only while the join type is
            ' still undefined or a refresh is forced.
            If (mvarViewName = "") _
            Or (mvarViewName = "SQLEXEC" And mvarViewLibrary = "QTEMP") Then
                If (mvarExecJoinType = SEQUELobject.ExecJoinTypeEnum.UNDEFINED) Or ForceRefresh Then
                    ExecUniqueKeyA = .DftUniqueKey
                    ExecJoinOrderA = .DftJoinOrder
                    ExecIgnDecErrA = CStr(.DftIgnDecErr)
                    ' Only the *SEQUEL database takes the connection's date and time formats; any
                    ' other database gets *ISO with "-" and ":" separators.
                    If mvarDatabase = "*SEQUEL" Then
                        ExecDateFmtA = .DftDateFmt
                        ExecDateSepA = .DftDateSep
                        ExecTimeFmtA = .DftTimeFmt
                        ExecTimeSepA = .DftTimeSep
                    Else
                        ExecDateFmtA = "*ISO"
                        ExecDateSepA = "-"
                        ExecTimeFmtA = "*ISO"
                        ExecTimeSepA = ":"
                    End If
                    If Syntax = "*SEQUEL" Then
                        ' A join is detected either inline (" JOIN ") or at the start of a line
                        ' after CRLF. The join clause prefix then picks the type: "PARTIAL OUTER"
                        ' (13 chars) gives PARTOUT, "ONLY DEFAULT" (12 chars) gives ONLYDFT, and
                        ' anything else gives INNERJOIN.
                        If InStr(1, mvarSQLstmt, " JOIN ", CompareMethod.Text) > 0 _
                        Or InStr(1, mvarSQLstmt, vbCrLf & "JOIN ", CompareMethod.Text) > 0 Then
                            strName = Left(SQLclause(SQLClauseType.cljoin), 13)
                            If StrComp(strName, "PARTIAL OUTER", vbTextCompare) = 0 Then
                                mvarExecJoinType = SEQUELobject.ExecJoinTypeEnum.PARTOUT
                            ElseIf StrComp(Left(strName, 12), "ONLY DEFAULT", vbTextCompare) = 0 Then
                                mvarExecJoinType = SEQUELobject.ExecJoinTypeEnum.ONLYDFT
                            Else
                                mvarExecJoinType = SEQUELobject.ExecJoinTypeEnum.INNERJOIN
                            End If
                        End If
                        ExecJoinTypeA = ExecJoinTypeA
                    End If
                    If ExecJoinTypeA = "" Then ExecJoinTypeA = .DftJoinType
                End If
            Else
                ' The frame size is zero-padded to three digits, so 50 becomes "050"; Right keeps
                ' only the last three, so 1200 would become "200".
                strCmd = "VIEWDEF   " & PadQName(mvarViewLibrary, mvarViewName) & Right("000" & CStr(mvarSQLFRAMESIZE), 3)

                .PgmParm = strCmd
                .CallPgm("Missing")
                strCmd = .PgmReturn

                ' A non-null character at position 8 means the reply carries a 9-character marker
                ' (positions 8-16). GetViewExecAtr and GetViewParms later embed this marker in
                ' their data queue requests.
                If Mid(strCmd, 8, 1) > vbNullChar Then
                    mvarMrkValue = Space(9)
                    mvarMrkValue = Mid(strCmd, 8, 9)
                End If

                ' A non-blank character at position 17 signals failure. On Error GoTo 0 makes the
                ' raise reach the caller instead of any active Resume Next handler.
                If Mid(strCmd, 17, 1) <> " " Then
                    On Error GoTo 0
                    Err.Raise(-2147221504, , SQConnection.GetExitMsg(mvarMrkValue, ""))
                    Exit Sub
                End If

                GetViewExecAtr()
                If String.IsNullOrEmpty(mvarObjectRemarks) Then GetRemarks()

                ' The view is flagged read-only exactly when checking *CHANGE authority on it as a
                ' *USRSPC returns 6013.
                strCmd = String.Format("CHKOBJ {0}/{1} *USRSPC AUT(*CHANGE)", mvarViewLibrary, mvarViewName)
                mvarViewReadOnly = (SQConnection400.RunAS400Command(strCmd) = 6013)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Get View Dependancies
    ''' </summary>
    Protected Sub GetViewDep()
        ' Per-object Static flag, set and never cleared here, so the dependency lookup runs at
        ' most once per object.
        Static InGetViewDep As Boolean

        If InGetViewDep Then
            Exit Sub
        End If

        InGetViewDep = True
        On Error Resume Next
        Dim strCmd As String
        Dim strReturn As String
        Dim shtError As Short
        Dim strErrorText As String
        Dim strError As String
        Dim blnLibLadded As Boolean

        With SQConnection400
            If LenB(mvarObjectLibrary) > 0 And LenB(mvarObjectName) > 0 Then
                ' "GETVDEP   " is 10 characters, so lib/name starts at column 11. The 30 trailing
                ' spaces make the string long enough for the object type to be written at the
                ' fixed column 32.
                strCmd = String.Format("GETVDEP   {0}/{1}{2}", mvarObjectLibrary, mvarObjectName, Space(30))
                Mid(strCmd, 32, 10) = ObjectTypeA(-1)
                .PgmParm = strCmd
                DebugPrint(String.Format("SEQUELobject_GetViewDep before CallPgm {0}", strCmd), True)
                .CallPgm(strError)
                DebugPrint(String.Format("    after  CallPgm {0}", strCmd), True)
                ' Errors from CallPgm are captured rather than thrown, so the reply can still be
                ' read for a marker before deciding whether to raise.
                If Err.Number Then
                    shtError = Err.Number
                    strErrorText = Err.Description
                End If
                On Error GoTo 0
                strCmd = CStr(.GetPgmParm(256))
                strReturn = .PgmReturn

                If Mid(strReturn, 8, 1) > vbNullChar Then
                    mvarMrkValue = Mid(strReturn, 8, 9)
                End If

                ' The returned parameter holds the view name in columns 1-10, its library in 11-20
                ' and the base object type in 21-30.
                If LenB(strError) = 0 And LenB(strErrorText) = 0 Then
                    mvarViewName = RTrim(Left(strCmd, 10))
                    mvarViewLibrary = RTrim(Mid(strCmd, 11, 10))
                    mvarBaseObjectType = RTrim(Mid(strCmd, 21, 10))
                Else
                    On Error GoTo 0
                    Err.Raise(-2147221504, , .GetExitMsg(mvarMrkValue))
                End If

                ' The SQL is rebuilt when none is loaded yet or when the view is the SQLEXEC one.
                If String.IsNullOrEmpty(mvarSQLstmt) _
                Or mvarViewName = "SQLEXEC" Then SetSQL()
                If mvarObjectType = SEQUELobject.ObjectTypeEnum.ClientTable Then
                    If (mvarViewName = "SQLEXEC" And mvarViewLibrary = "QTEMP") Then
                        mvarRunUsingSQL = True
                    End If
                End If

                If LenB(mvarObjectRemarks) = 0 Then
                    GetRemarks()
                End If
            End If

            ' A *LIBL view library needs the object's library on the library list for the
            ' following host calls. It is appended at the end and removed afterwards only if the
            ' add returned 0.
            If mvarViewLibrary = "*LIBL" Then
                shtError = .RunAS400Command(String.Format("ADDLIBLE {0} POSITION(*LAST)", mvarObjectLibrary))
                blnLibLadded = True
            End If

            ' A single blank stands in for empty remarks so that GetViewDef's IsNullOrEmpty test
            ' does not call GetRemarks again. It is turned back into "" just after.
            If LenB(mvarObjectRemarks) = 0 Then mvarObjectRemarks = " "

            ' Any error from GetViewDef, including its own Err.Raise, is swallowed here so the
            ' library list cleanup still runs.
            On Error Resume Next
            GetViewDef(False)               ' get view def values and determine read only status
            If mvarObjectRemarks = " " Then mvarObjectRemarks = ""

            If (blnLibLadded) And (shtError = 0) Then
                .RunAS400Command(String.Format("RMVLIBLE {0}", mvarObjectLibrary))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads one binary reply holding fixed-offset EBCDIC fields. Fields beyond offset 125 are read
    ''' only when the reply is long enough; otherwise defaults are applied.
    ''' </summary>
    Private Sub GetViewExecAtr()
        Dim varSQL() As Byte
        Dim strCmd As String
        Dim intTotalLen As Integer
        Dim shtVPcount As Short
        Dim shtVCcount As Short

        ReDim varSQL(SQConnection.DQDataLength)

        ' The request key combines "V", the 9-character marker from VIEWDEF and the record type,
        ' so mvarMrkValue must be set before this runs.
        strCmd = "V" & mvarMrkValue & "VIEWD "

        With SQConnection
            Call .DQSndRcvBin("R", strCmd, varSQL, intTotalLen, False)

            ExecOptimizeA = .ConvertEBCDICarray(varSQL, 0, 8)
            ExecAllowCopyA = .ConvertEBCDICarray(varSQL, 8, 6)
            ExecUniqueKeyA = .ConvertEBCDICarray(varSQL, 18, 5)
            ExecJoinTypeA = .ConvertEBCDICarray(varSQL, 23, 8)
            ExecJoinOrderA = .ConvertEBCDICarray(varSQL, 31, 5)
            ExecIgnDecErrA = .ConvertEBCDICarray(varSQL, 36, 4)
            mvarExecAccessPlan = (.ConvertEBCDICarray(varSQL, 40, 4) = "*YES")
            ExecDateFmtA = .ConvertEBCDICarray(varSQL, 44, 6)
            ExecDateSepA = .ConvertEBCDICarray(varSQL, 50, 6)
            ExecTimeFmtA = .ConvertEBCDICarray(varSQL, 56, 6)
            ExecTimeSepA = .ConvertEBCDICarray(varSQL, 62, 6)
            ' The view text is taken only when its first byte is non-zero and no text is already
            ' set. Embedded nulls are blanked before trimming.
            If varSQL(68) > 0 And mvarViewText = "" Then
                mvarViewText = Trim(Replace(.ConvertEBCDICarray(varSQL, 68, 50), vbNullChar, " "))
            End If
            ' The variable count (offset 118, 2 chars) triggers GetViewParms before DataBase and
            ' Syntax are assigned below.
            shtVCcount = CShort(Val(.ConvertEBCDICarray(varSQL, 118, 2)))
            If shtVCcount > 0 Then
                Call GetViewParms(shtVCcount)
            End If

            shtVPcount = CShort(Val(.ConvertEBCDICarray(varSQL, 120, 5)))

            ' Short replies default to the *SEQUEL database. Syntax then defaults to *SEQUEL for
            ' that database and to *SERVER for any other.
            If intTotalLen > 125 Then
                DataBase = Trim(.ConvertEBCDICarray(varSQL, 125, 18))
            Else
                DataBase = "*SEQUEL"
            End If

            If intTotalLen > 163 Then
                Syntax = Trim(.ConvertEBCDICarray(varSQL, 163, 18))
            Else
                If DataBase = "*SEQUEL" Then
                    Syntax = "*SEQUEL"
                Else
                    Syntax = "*SERVER"
                End If
            End If

            If shtVPcount > 0 Then
                Call SetSQL()
            End If

            ' When the view was found through *LIBL, the actual library is read from offset 153
            ' and mvarViewLibL records that it came from the list.
            If mvarViewLibrary = "*LIBL" And intTotalLen > 162 Then
                mvarViewLibL = True
                mvarViewLibrary = Trim(.ConvertEBCDICarray(varSQL, 153, 10))
            End If

        End With
    End Sub

    ''' <summary>
    ''' Loads the view's variables only when the collection is empty, with one data queue round trip
    ''' per parameter. Each reply is a fixed layout: name 0-10, type code 11-12, length 13-16,
    ''' decimals 17-18, then description, prompt, attributes, length and dimension texts, and a
    ''' 5-char length at 275 for the dimension data at 280.
    ''' </summary>
    Private Sub GetViewParms(ByRef parmCnt As Short)

        Dim intGotTotLen As Integer
        Dim shtParmCnt As Short
        Dim varSQL() As Byte
        Dim strCmd As String
        Dim strThousandsSep As String
        Dim strDecimalSep As String

        Dim strParmName As String
        Dim strParmValue As String
        Dim strParmType As SEQUELvariable.ValidVariableTypes
        Dim strParmDesc As String
        Dim strParmPrompt As String
        Dim strParmAttr As String
        Dim strParmDim As String
        Dim strParmLen As String
        Dim intTotalLen As Integer
        Dim strDimentions As String
        Dim shtDecimals As Short
        Dim shtLength As Short

        ReDim varSQL(SQConnection.DQDataLength)

        If mvarSEQUELvariables Is Nothing Then
            mvarSEQUELvariables = New SEQUELvariables
            mvarSEQUELvariables.SEQUELObject = Me
        End If

        If mvarSEQUELvariables.count = 0 Then

            strCmd = "V" & mvarMrkValue & "VIEWP "

            For shtParmCnt = 1 To parmCnt
                Call SQConnection.DQSndRcvBin("R", strCmd, varSQL, intGotTotLen, False)

                strParmName = SQConnection.ConvertEBCDICarray(varSQL, 0, 11)
                ' Each supported type has two codes. Codes with empty cases assign nothing, so
                ' strParmType keeps the previous parameter's value, or the enum default on the
                ' first pass.
                Select Case CShort(SQConnection.ConvertEBCDICarray(varSQL, 11, 2))
                    Case 1, 17
                        strParmType = SEQUELvariable.ValidVariableTypes.Name
                    Case 2, 18
                        strParmType = SEQUELvariable.ValidVariableTypes.Number
                    Case 4, 19
                        strParmType = SEQUELvariable.ValidVariableTypes.Qstring
                    Case 3, 8
                        strParmType = SEQUELvariable.ValidVariableTypes.Expr
                    Case 5, 36
                        strParmType = SEQUELvariable.ValidVariableTypes.DateVar
                    Case 6, 85
                        strParmType = SEQUELvariable.ValidVariableTypes.Time
                    Case 7     'client variable
                    Case 9     'util variable
                    Case 10    'lib variable
                    Case 11    'curlib variable
                    Case 12    'library name
                    Case 13    'transp variable
                    Case 14    'XL variable
                    Case 15    'XO variable
                    Case 16    'client variable
                End Select
                shtLength = CShort(SQConnection.ConvertEBCDICarray(varSQL, 13, 4))
                shtDecimals = CShort(SQConnection.ConvertEBCDICarray(varSQL, 17, 2))
                ' Numbers store "length,decimals", for example 7 and 2 give "7,2". Other types use
                ' Str, which adds a leading space, so 10 gives " 10".
                If strParmType = SEQUELvariable.ValidVariableTypes.Number Then
                    strParmValue = CStr(shtLength) & "," & CStr(shtDecimals)
                Else
                    strParmValue = Str(shtLength)
                End If

                strParmDesc = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 19, 32))
                strParmPrompt = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 51, 80))
                strParmAttr = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 131, 80))
                strParmLen = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 211, 32))
                strParmDim = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 243, 32))
                intTotalLen = CInt(SQConnection.ConvertEBCDICarray(varSQL, 275, 5))
                If intTotalLen = 0 Then
                    strDimentions = ""
                Else
                    strDimentions = RTrim(SQConnection.ConvertEBCDICarray(varSQL, 280, intTotalLen))
                End If

                ' Numeric prompts that don't mention "sql" have the decimal separator replaced by
                ' the thousands separator. With CommaSeparator on, "1.5" becomes "1,5".
                If strParmType = SEQUELvariable.ValidVariableTypes.Number Then
                    If strParmPrompt.Length > 0 And strParmPrompt.IndexOf("sql", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        If SQConnection.SEQUELconnections.CommaSeparator = True Then
                            strThousandsSep = ","
                            strDecimalSep = "."
                        Else
                            strThousandsSep = "."
                            strDecimalSep = ","
                        End If
                        strParmPrompt = Replace(strParmPrompt, strDecimalSep, strThousandsSep) & ""
                    End If
                End If
                mvarSEQUELvariables.Add(strParmName, strParmType, strParmValue, _
                                        strParmDesc, strParmPrompt, strParmAttr, _
                                        strParmLen, strParmDim, strDimentions, False, "")
            Next
        End If

    End Sub

    ''' <summary>
    ''' Match evaluator for DescribeView. It keeps the preceding non-identifier character in group 1
    ''' and replaces "WDATA(" with "(", so ",WDATA(&amp;V)" becomes ",(&amp;V)".
    ''' </summary>
    Public Function ClearWdataFromSQL(ByVal m As Match) As String
        Dim strClause As String = m.Groups(1).Value
        Dim strType As String = m.Groups(2).Value
        Return strClause & "("
    End Function

    Private Sub DescribeView()
        Dim fixTempView As New VB6.FixedLengthString(10)
        Dim fixTempLib As New VB6.FixedLengthString(10)
        Dim rc As Short = 1
        Dim blnRun As Boolean = mvarRunUsingSQL

        'Temp Fix for WDATA(Variable) in SQL statement generating -802 errors on describe.
        'In this case we will use the whole SQL statement to cretae the temporary view instead
        'of the Select, From, Join, and Order By clauses.

        Dim origSQLstmt As String = mvarSQLstmt

        ' For *SEQUEL syntax against another database, WDATA( is stripped from the whole statement
        ' and a temporary view is forced. The original text is restored after describing.
        If mvarSyntax = "*SEQUEL" And mvarDatabase <> "*SEQUEL" Then
            If SQLclause(SQLClauseType.clselect).Contains("WDATA(") Then
                ' The character before WDATA must not be a letter, digit, $, @, #, . or _, so
                ' names that merely end in WDATA are left alone.
                Dim pattern As String = "([^A-Z0-9\$\@#\._])(WDATA\()"
                Dim wdataregex As New Regex(pattern, RegexOptions.IgnoreCase)
                mvarSQLstmt = wdataregex.Replace(origSQLstmt, AddressOf ClearWdataFromSQL)
                blnRun = True
            End If
        End If


        mvarSEQUELcolumns = New SEQUELcolumns

        If (blnRun _
        Or mvarViewName = "SQLEXEC" _
        OrElse SEQUELvariables.count > 0) _
        And LenB(mvarScriptName) = 0 Then
            ' The temporary name is "SQLE" plus whole seconds since midnight; a Timer of 45296.7
            ' gives "SQLE45296", which fits the 10-character field.
            fixTempView.Value = "SQLE" & CStr(Int(DateAndTime.Timer))         ' create temporary view
            fixTempLib.Value = "QTEMP"
            ' Up to three attempts are made: as is, after appending the view library to the
            ' library list, and finally with a statement rebuilt from the select, from, join (only
            ' for *SEQUEL syntax) and order clauses. If all three fail, the statement is restored
            ' and nothing is described.
            If Not CrtView("QTEMP", fixTempView.Value, True) Then
                'Library is not in libl or specifically named. Add to libl and try again
                rc = SQConnection400.RunAS400Command(String.Format("ADDLIBLE {0} POSITION(*LAST)", mvarViewLibrary))
                If Not CrtView("QTEMP", fixTempView.Value, True) Then
                    If rc = 0 Then SQConnection400.RunAS400Command(String.Format("RMVLIBLE {0}", mvarViewLibrary))
                    Dim strSelect As String = SQLclause(SQLClauseType.clselect)
                    strSelect = strSelect & " " & SQLclause(SQLClauseType.clfrom)
                    If Syntax = "*SEQUEL" Then strSelect = strSelect & " " & SQLclause(SQLClauseType.cljoin)
                    strSelect = strSelect & " " & SQLclause(SQLClauseType.clorder)

                    Dim tmpSQLstmt As String = sqlStmt

                    mvarSQLstmt = strSelect
                    If Not CrtView("QTEMP", fixTempView.Value, True) Then
                        DebugPrint("SEQUELobject_Error in DescribeView - unable to CrtView", True)
                        mvarSQLstmt = origSQLstmt
                        Exit Sub
                    Else
                        mvarSQLstmt = tmpSQLstmt
                    End If
                End If
            End If
        ElseIf LenB(mvarScriptName) > 0 Then
            ' Script runs describe the temporary view already created for the script in QTEMP.
            fixTempView.Value = mvarScriptViewTempViewName
            fixTempLib.Value = "QTEMP"
        Else
            ' Plain stored views are described directly in their own library.
            fixTempView.Value = mvarViewName
            fixTempLib.Value = mvarViewLibrary
        End If

        Call Describe(fixTempLib.Value, fixTempView.Value, "SQLVIEW", mvarSEQUELcolumns, Nothing)
        ' rc starts at 1, so the library is removed only when the ADDLIBLE above returned 0.
        If rc = 0 Then SQConnection400.RunAS400Command(String.Format("RMVLIBLE {0}", mvarViewLibrary))

        If mvarSQLstmt <> origSQLstmt Then
            mvarSQLstmt = origSQLstmt
        End If

        ' Columns are parsed against the SQL only when the describe produced at least one column.
        If mvarSEQUELcolumns.count(False) > 0 Then parseSqlColumns()

    End Sub

    ''' <summary>
    ''' Blank option file name, library or member fall back to the connection defaults. OPTFILE is
    ''' then overridden to that member for the whole job.
    ''' </summary>
    Protected Sub OverrideOptionFile()
        With SQConnection400
            If String.IsNullOrEmpty(mvarOptFileName) Then
                mvarOptFileName = .DftOptFileName
            End If
            If String.IsNullOrEmpty(mvarOptFileLibrary) Then
                mvarOptFileLibrary = .DftOptFileLibrary
            End If
            If String.IsNullOrEmpty(mvarOptFileMember) Then
                mvarOptFileMember = .DftOptFileMember
            End If
            rc = .RunAS400Command(String.Format("OVRDBF OPTFILE SECURE(*YES) OVRSCOPE(*JOB) TOFILE({0}/{1}) MBR({2})", mvarOptFileLibrary, mvarOptFileName, mvarOptFileMember))
        End With
    End Sub

#End Region

End Class
