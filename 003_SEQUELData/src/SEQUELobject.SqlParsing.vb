' Holds the SQL text handling of the object: reformatting the statement and locating its clauses,
' sending expressions to a host program for parsing, checking a statement by building a temporary
' view, and exposing report and data settings. Host requests share one pattern: build a
' fixed-width parameter string, call the program through SQConnection, read a short reply from the
' parameter, then pull longer results from a queue until it returns empty or a short chunk. When
' ParseLocal is set, the local formatter xFmt does the same work without the host. Most getters
' call GetObjectDef first so the definition is loaded once before any field is read.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

    ' table-related work fields


    Private Sub SqlStmtReFmt()
        ' An empty statement leaves the clause tables and the formatted text as they were.
        If lenb(mvarSQLstmt) = 0 Then Exit Sub
        Dim sProto As String, sParm As String
        Dim clStart As Short, idx As Short, j As Short, startPos As Short, endPos As Short
        Dim sFormatted As String
        If ParseLocal Then
            ' The local path does all formatting in sqlStmtRefmtNew; the clause tables below are
            ' filled only by the host path.
            sqlStmtRefmtNew()
        Else
            AssembleSQL("FMTSTR", False, mvarSQLstmt)
            With SQConnection
                sProto = "FMTSTR    FMTSTR"
                .DQFlush(sProto)
                ' The frame size is sent as three digits, e.g. 5 becomes "005" and 120 stays
                ' "120".
                sParm = "FMTSTR    FMTSTR    " & Right("00" & CStr(mvarSQLFRAMESIZE), 3)
                .PgmParm = sParm
                .CallPgm("Missing")
                sParm = .GetPgmParm(64)
            End With
            For idx = 0 To 7
                ' The reply holds eight 4-digit start positions, then eight 4-digit end positions;
                ' slot 2 reads characters 9–12 for its start and 41–44 for its end.
                mvarSQLclStart(idx) = CShort(Mid(sParm, idx * 4 + 1, 4))
                mvarSQLclLen(idx) = CShort(Mid(sParm, idx * 4 + 33, 4))
            Next
            For idx = 0 To 7
                ' At this point mvarSQLclLen still holds end positions, not lengths, so this pass
                ' must run before the trimming pass that turns them into lengths.
                If mvarSQLclStart(idx) > 0 Then
                    startPos = 1
                    For j = 0 To 7
                        ' The start is moved back to one past the latest clause end that lies
                        ' before this clause, so the text in between is uppercased. For example,
                        ' with a clause starting at 30 and a prior clause ending at 22, characters
                        ' 23–29 are uppercased and the start becomes 23.
                        If mvarSQLclLen(j) > 0 And mvarSQLclLen(j) < mvarSQLclStart(idx) And mvarSQLclLen(j) > startPos Then startPos = mvarSQLclLen(j) + 1
                    Next
                    If startPos < Len(mvarSQLstmt) Then
                        Mid(mvarSQLstmt, startPos, mvarSQLclStart(idx) - startPos) = Ucase400(Mid(mvarSQLstmt, startPos, mvarSQLclStart(idx) - startPos))
                    Else
                        VPConnector.DebugPrint(String.Format("SEQUELobject_SqlStmtReFmt: trying to change something past end of string.{0}String length = {1}{0}Mid$( start pos. = {2}", vbCrLf, Len(mvarSQLstmt), startPos), True)
                    End If
                    mvarSQLclStart(idx) = startPos
                End If
            Next
            For idx = 0 To 7
                If mvarSQLclStart(idx) > 0 Then
                    ' The trailing-blank scan stops at the start the host reported, not at the
                    ' widened start set above.
                    clStart = CShort(Mid(sParm, idx * 4 + 1, 4))
                    endPos = mvarSQLclLen(idx)
                    ' Walks back from the end over spaces and control characters.
                    Do While Mid(mvarSQLstmt, endPos, 1) <= " " And endPos >= clStart
                        endPos = endPos - 1
                    Loop
                    If endPos >= clStart Then
                        ' Converts the end position into a length measured from the widened start,
                        ' e.g. start 23 and end 35 give length 13.
                        mvarSQLclLen(idx) = endPos - mvarSQLclStart(idx) + 1
                    Else
                        ' A clause that is all blanks is cleared, so later callers treat it as
                        ' absent.
                        mvarSQLclStart(idx) = 0
                        mvarSQLclLen(idx) = 0
                    End If
                End If
            Next
            ' Formatted text comes in chunks, and a chunk under 2000 characters ends it; 4500
            ' characters arrive as 2000, 2000 and 500.
            Do
                SQConnection.DQSndRcv("R", sProto, sParm, False)
                sFormatted = sFormatted & sParm
            Loop Until Len(sParm) < 2000
            If InStr(mvarSQLstmt, "{") = 0 And InStr(mvarSQLstmt, "/*") = 0 Then
                If lenb(sFormatted) > 0 Then
                    mvarSQLstmtFormatted = sFormatted
                Else
                    mvarSQLstmtFormatted = mvarSQLstmt
                End If
            End If
        End If
    End Sub

    Private Sub sqlStmtRefmtNew()
        Static fr As String
        ' A throwaway RichTextBox is passed to FormatSQL to lay out the text at the chosen width
        ' and font; it is disposed at the end.
        Dim RTB As New RichTextBox()
        RTB.CreateControl()
        Try
            Dim d As UserPreferenceChangedEventHandler
            ' Binds a delegate to the control's own UserPreferenceChanged method and removes it
            ' from the static SystemEvents event, so the process-wide event does not hold this
            ' short-lived control. A failure is only logged.
            d = CType([Delegate].CreateDelegate(GetType(UserPreferenceChangedEventHandler),
                                                 RTB,
                                                 "UserPreferenceChanged"),
                            UserPreferenceChangedEventHandler)
            RemoveHandler SystemEvents.UserPreferenceChanged, d
        Catch ex As Exception

            VPConnector.DebugPrint("SEQUELobject_sqlStmtRefmtNew: " & ex.ToString, True)
        End Try
        If ParseLocal Then
            ' Ten units are kept as margin, and widths of 10 or less fall back to 1000.
            If mvarSQLfmtWidth > 10 Then
                RTB.Width = mvarSQLfmtWidth - 10
            Else
                RTB.Width = 1000
            End If
            If Not mvarSQLfmtFont Is Nothing Then RTB.Font = mvarSQLfmtFont
            ' The final argument passes the DisableSyntaxChecking setting on to the formatter.
            If DisableSyntaxChecking Then
                mvarSQLstmtFormatted = xFmt.FormatSQL(mvarSQLstmt, RTB, 0, Nothing, True)
            Else
                mvarSQLstmtFormatted = xFmt.FormatSQL(mvarSQLstmt, RTB, 0, Nothing, False)
            End If
            If fr <> mvarSQLstmtFormatted Then fr = mvarSQLstmtFormatted
        End If
        RTB.Dispose()
    End Sub

    ''' <summary>
    ''' Raises GotClauseItemEvent once for each item of one clause, then once with an empty item as
    ''' the end marker. EventTarget is passed back unchanged so listeners can match replies to
    ''' requests.
    ''' </summary>
    Private Sub ParseClause(ByRef iclause As SQLClauseType, ByRef EventTarget As Integer)
        ' enhancement to parse a clause into as a RS result set of each filed name (as possible)
        '  and then raise a RSClauseItem event for each
        Dim sResp As String
        ' Errors jump to L1, which raises them again to the caller; that path skips the end-marker
        ' event.
        On Error GoTo L1
        ' The clause table is filled on demand the first time a clause is parsed.
        If Not mvarSQLclStart(clIndex) > 0 Then SqlStmtReFmt()
        If mvarSQLclStart(iclause) = 0 Then
            GoTo Done
        End If
        Dim sProto As String
        ' Six-character clause names are packed into one string, so a clause value of 3 takes
        ' characters 19–24, "WHERE ".
        sProto = "PRSSTR" + Space(4) + Mid("SELECTFROM  JOIN  WHERE GROUP HAVINGUNION ORDER ", iclause * 6 + 1, 6)
        Dim sData As String
        sData = "PRSSTR" + Space(4) + sProto
        Dim iCount As Short, xStart As Short, xPos As Short
        Dim sCount As String, s As String
        With SQConnection
            .PgmParm = sData
            .CallPgm(sResp)
            ' A non-empty reply from the program is treated as failure, and only the end marker is
            ' raised.
            If lenb(sResp) > 0 Then GoTo Done
            sCount = .GetPgmParm(3)
            iCount = CShort(sCount)
        End With
        If iCount = 0 Then
            If iclause = SQLClauseType.clselect Then
                ' With no items, a SELECT clause still reports one item whose twelfth
                ' tab-separated field is "*", the same field isGrouping reads.
                sData = New String(vbTab, 11) + "*" + vbTab
                ' Exceptions thrown by event listeners are ignored so they cannot abort the parse.
                On Error Resume Next
                RaiseEvent_(GotClauseItemEvent, New Object() {iclause, sData, EventTarget})
                On Error GoTo L1
            End If
            GoTo Done
        End If
        SQConnection.DQSndRcv("R", sProto, sData, False)
        s = Nothing
        ' The first chunk is already in sData; chunks are appended until the queue returns an
        ' empty one.
        Do
            s = s + sData
            SQConnection.DQSndRcv("R", sProto, sData, False)
        Loop While lenb(sData) > 0
        xPos = 1
        While iCount > 0
            ' This is the length to the next carriage return. When none is left, InStr gives 0,
            ' the value goes negative, and the rest of the text is taken.
            xStart = InStr(xPos, s, vbCr) - xPos
            If xStart < 0 Then xStart = Len(s)
            sData = Mid(s, xPos, xStart)
            xPos = xPos + xStart + 1
            ' Blank lines raise no event but still count toward the number of items the host
            ' reported.
            If Trim(sData) <> "" Then
                On Error Resume Next
                RaiseEvent_(GotClauseItemEvent, New Object() {iclause, sData, EventTarget})
                On Error GoTo L1
            End If
            iCount = iCount - 1
        End While
Done:
        On Error Resume Next
        RaiseEvent_(GotClauseItemEvent, New Object() {iclause, "", EventTarget})
        Exit Sub
L1:
        With Err
            .Raise(.Number)
        End With
    End Sub
    ''' <summary>
    ''' Returns the host reply code, which is empty on success, and fills parallel arrays of
    ''' referenced column names and their file references.
    ''' </summary>
    Public Function ParseSQLExpression(ByRef sExpression As String, ByRef sResultMessage As String, ByRef sField() As Object, ByRef sFileRef() As Object) As String
        Return ParseSQLExp("CHKEXP", sExpression, sResultMessage, sField, sFileRef)
    End Function


    Public Function ParseSQLBoolean(ByRef sExpression As String, ByRef sResultMessage As String, ByRef sField() As Object, ByRef sFileRef() As Object) As String
        Return ParseSQLExp("CHKBOL", sExpression, sResultMessage, sField, sFileRef)
    End Function

    ''' <summary>
    ''' An expression longer than 170 characters is sent through the queue and the parameter carries
    ''' blanks. A shorter one is padded into the parameter, so a 12-character expression is followed
    ''' by 158 spaces.
    ''' </summary>
    Private Function ParseSQLExp(ByRef sType As String, ByRef sExpression As String, ByRef sResultMessage As String, ByRef sField() As Object, ByRef sFileRef() As Object) As String
        Dim sResp As String
        Dim sProto As String
        Dim sData As String
        Dim lResp As String
        Dim i As Short, j As Short, xLen As Short
        Dim sDsp As String, xPos As Short

        With SQConnection
            sProto = "PRSSTR" + Space(4) + sType
            ' The queue is flushed first so results left from an earlier request are not read as
            ' this one's.
            .DQFlush(sProto)
            If Len(sExpression) > 170 Then
                .DQSndRcv("S", sProto, sExpression, False)
                sData = "PRSSTR" + Space(4) + sProto + Space(170)
            Else
                sData = "PRSSTR" + Space(4) + sProto + Left(sExpression + Space(170), 170)
            End If
            .PgmParm = sData
            .CallPgm(sResp)
            ' A non-empty reply is returned as-is, and the output arrays are left untouched.
            ParseSQLExp = sResp
            If lenb(sResp) > 0 Then
                sData = .GetPgmParm(200)
                Exit Function
            Else
                sResultMessage = Nothing
                ' The three-digit count of referenced identifiers.
                lResp = .GetPgmParm(3)  ' 3-digit argument 
                i = CShort(lResp)
            End If
        End With
        ' With zero identifiers, both arrays get a single empty element and a message explains
        ' why.
        If i = 0 Then
            ReDim sField(0)
            ReDim sFileRef(0)
            sResultMessage = "No identifiers referenced"
            sResp = "GALRINOR0000"
            Exit Function
        End If

        ' returns an array of column names referenced in exp
        i = i - 1
        ReDim sField(i)
        ReDim sFileRef(i)
        SQConnection.DQSndRcv("R", sProto, sData, False)
        sDsp = Nothing
        Do
            sDsp = sDsp + sData
            SQConnection.DQSndRcv("R", sProto, sData, False)
        Loop While lenb(sData) > 0
        xPos = 1
        j = 0
        ' Each record has the form "column TAB fileref CR", so "AMT", a tab, "ORD" and a carriage
        ' return fill index j with "AMT" and "ORD". A part of zero length leaves its element
        ' empty.
        Do
            xLen = InStr(xPos, sDsp, vbTab) - xPos
            If xLen > 0 Then sField(j) = Trim(Mid(sDsp, xPos, xLen))
            xPos = xPos + xLen + 1
            xLen = InStr(xPos, sDsp, vbCr) - xPos
            If xLen > 0 Then sFileRef(j) = Trim(Mid(sDsp, xPos, xLen))
            xPos = xPos + xLen + 1
            j = j + 1
        Loop While j <= i
    End Function


    Public Function ParseRTExpression(ByRef sExpression As String, ByRef sResultType As String) As String
        Return ParseRTExp("EXPR  ", sExpression, sResultType)
    End Function

    Public Function ParseRTBoolean(ByRef sExpression As String, ByRef sResultType As String) As String
        Return ParseRTExp("BOOL  ", sExpression, sResultType)
    End Function

    ''' <summary>
    ''' The expression is padded or cut to 200 characters. On an empty reply, the 10-character
    ''' result is split into a 7-character code returned to the caller and a 3-character result
    ''' type.
    ''' </summary>
    Private Function ParseRTExp(ByRef sType As String, ByRef sExpression As String, ByRef sResultType As String) As String
        Dim sResp As String
        Dim sProto As String
        Dim sData As String

        sProto = "PRSSTR" + Space(4) + sType
        sData = "PRSSTR" + Space(4) + sProto + Left(sExpression + Space(200), 200)
        With SQConnection
            .PgmParm = sData
            .CallPgm(sResp)
            ParseRTExp = sResp
            If sResp = Nothing Then
                sData = .GetPgmParm(10)
                ParseRTExp = Mid(sData, 1, 7)
                sResultType = Mid(sData, 8, 3)
            End If
        End With
    End Function
    Public Function ValidateSQLStmt(Optional ByRef sResultMessage As String = "MISSING") As Boolean
        Dim sNewView As New VB6.FixedLengthString(10)
        ' A host check is needed only when the statement runs as SQL, is the SQLEXEC view, needs a
        ' join check, has variables, or refers to *LIBL; otherwise the statement is accepted
        ' without contacting the host.
        Dim runCreate As Boolean = Me.RunUsingSQL Or mvarViewName = "SQLEXEC" Or CrtJoinCheck
        If Not runCreate Then runCreate = Me.SEQUELvariables.count > 0
        If Not runCreate Then runCreate = sqlStmt.ToUpper.Contains("*LIBL")
        If runCreate Then
            ' check for invalid stmt.
            Dim RegexObj As System.Text.RegularExpressions.Match
            ' When syntax checking is off, a statement containing the whole word insert, update or
            ' delete anywhere fails with a message, and the function returns False.
            If DisableSyntaxChecking Then
                RegexObj = System.Text.RegularExpressions.Regex.Match(sqlStmt, "\b(insert|update|delete)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If RegexObj.Success Then
                    sResultMessage = "Insert, Update, and Delete keywords are not allowed from ViewPoint"
                    Exit Function
                End If
            End If
            ' The view name is "SQLE" plus whole seconds since midnight, e.g. a timer of 45296.5
            ' gives "SQLE45296"; the fixed-length string keeps it at 10 characters.
            sNewView.Value = "SQLE" & Int(DateAndTime.Timer)
            ' Validation means creating the view in QTEMP; success is the result.
            ValidateSQLStmt = CrtView("QTEMP", sNewView.Value, True)
            If Not ValidateSQLStmt Then
                ' "MISSING" marks an omitted argument, and the host exit message is fetched only
                ' when the caller supplied a message variable.
                If sResultMessage <> "MISSING" Then
                    sResultMessage = SQConnection.GetExitMsg(mvarMrkValue, "")

                End If
            End If
        Else
            ValidateSQLStmt = True
        End If
    End Function

    ''' <summary>
    ''' Releases owned collections and the connection. EndExec runs before SQConnection is cleared,
    ''' so an open view can still be closed through it.
    ''' </summary>
    Public Sub Terminate()
        If Not mvarSEQUELvariables Is Nothing Then
            Dim v As SEQUELvariable
            For Each v In mvarSEQUELvariables
                ' Each variable points back to this object, so the link is cut before the
                ' collection is dropped.
                v.SEQUELObject = Nothing  ' break circular reference (leak) here
            Next v
            mvarSEQUELvariables = Nothing
        End If
        mvarTableDimensions = Nothing
        mvarTableColumns = Nothing
        mvarTableCategories = Nothing
        If mvarViewIsOpen Then EndExec()
        mvarSEQUELcolumns = Nothing
        mvarSEQUELoptions = Nothing
        mvarTableCommands = Nothing
        mvarTableResultColumns = Nothing
        mvarTableResultSequence = Nothing
        mvarScriptStatements = Nothing
        SQConnection = Nothing
    End Sub
    Public Function showSQL() As Object

        ' The dialog reads this object through the shared ASCVPfrm.tmpObject and is shown the
        ' merged statement; afterwards the original text is restored in compressed form.
        Dim sExpText = mvarSQLstmt
        mvarSQLstmt = sqlStmtMerged
        ASCVPfrm.tmpObject = Me
        Dim frmWindow As New ASCVPfrm
        frmWindow.ShowDialog()
        frmWindow.Dispose()
        mvarSQLstmt = CompressExpression(sExpText)

    End Function
    Public Function getVariablesList(ByRef sCmd As String) As Object

    End Function
    ''' <summary>
    ''' Returns Nothing for scripts. Otherwise it loads the definition, reformats, and asks the
    ''' formatter with a one-based clause number; without local parsing it returns a single empty
    ''' string. Errors are suppressed, so a failure also yields Nothing.
    ''' </summary>
    Public Function SQLclauseArray(ByRef iclause As SQLClauseType) As String()
        On Error Resume Next
        If ObjectReturnType = ObjectTypeEnum.script Then Exit Function
        GetObjectDef()

        If ParseLocal Then
            SqlStmtReFmt()
            SQLclauseArray = xFmt.GetClauseArray(iclause + 1)
        End If
        If Not ParseLocal Then
            SQLclauseArray = New String() {""}
        End If
    End Function

    ''' <summary>
    ''' Follows the same steps as SQLclauseArray but returns the remarks attached to the clause.
    ''' </summary>
    Public Function SQLremarksArray(ByRef iclause As SQLClauseType) As String()
        On Error Resume Next
        If ObjectReturnType = ObjectTypeEnum.script Then Exit Function
        GetObjectDef()

        If ParseLocal Then
            SqlStmtReFmt()
            SQLremarksArray = xFmt.GetRemarksArray(iclause + 1)
        End If
        If Not ParseLocal Then
            SQLremarksArray = New String() {""}
        End If
    End Function

    ''' <summary>
    ''' Follows the same steps as SQLclauseArray but returns the formatter's errors for the clause.
    ''' </summary>
    Public Function SQLerrors(ByRef iclause As SQLClauseType) As String()
        On Error Resume Next
        If ObjectReturnType = ObjectTypeEnum.script Then
            Exit Function
        End If

        GetObjectDef()
        If ParseLocal Then
            SqlStmtReFmt()
            Return xFmt.GetClauseErrors(iclause + 1)
        End If
        If Not ParseLocal Then
            SQLerrors = New String() {""}
        End If
    End Function

    Public Sub SQLerrorsClear()
        If ParseLocal Then
            xFmt.ClearSQLerrors()
        End If

    End Sub

    ''' <summary>
    ''' This and the following expression helpers pass straight through to the local formatter and
    ''' ignore ParseLocal.
    ''' </summary>
    Public Function validateExpression(ByRef exp As String, ByRef fieldRefs() As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef ReportCalc As Boolean = False) As String()
        validateExpression = xFmt.ValidateExpression(exp, fieldRefs, booleancheck, ReportCalc)
    End Function

    Public Function parseExpressionColumnRefs(ByRef exp As String, Optional ByRef booleancheck As Boolean = False) As String()
        parseExpressionColumnRefs = xFmt.ParseExpressionColumnRefs(exp, booleancheck)
    End Function

    Public Function updateExpressionQualifiers(ByRef exp As String, ByRef oldQ As String, ByRef newQ As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef FileFieldQualification As Object = True) As String

        updateExpressionQualifiers = xFmt.UpdateExpressionQualifiers(exp, oldQ, newQ, booleancheck, FileFieldQualification)
    End Function

    Public Function isExpressionFieldRef(ByRef exp As String) As Boolean
        isExpressionFieldRef = xFmt.IsExpressionFieldRef(exp)
    End Function

    Public Function doesExpContainAggFunction(exp As String, Optional booleancheck As Boolean = False) As Boolean
        Return xFmt.DoesExpContainAggFunction(exp, booleancheck)
    End Function

    Public Function IsJoinConditionSimple(StrJoinCondition As String) As Boolean
        Return xFmt.IsJoinConditionSimple(StrJoinCondition)
    End Function

    Public Function ParseJoinConditionSql(StrJoinCondition As String) As String()
        Return xFmt.ParseJoinConditionSql(StrJoinCondition)
    End Function

    Public Function isSQLfullyParsable() As Boolean
        isSQLfullyParsable = xFmt.IsSQLfullyParsable(mvarSQLstmt)
    End Function

    ''' <summary>
    ''' A statement with a UNION is never reported as grouping. A GROUP BY clause makes it grouping,
    ''' and so does any SELECT item whose twelfth tab field contains an aggregate function. Other
    ''' object types return False.
    ''' </summary>
    Public Function isGrouping() As Boolean
        Select Case ObjectReturnType
            Case ObjectTypeEnum.View, ObjectTypeEnum.Application
                If Len(Me.SQLclause(SQLClauseType.clunion)) > 0 Then Exit Function

                If Len(Me.SQLclause(SQLClauseType.clgroup)) > 0 Then
                    Return True
                End If
                Dim j As Integer, x As Object, s As String
                Dim y() As String = SQLclauseArray(SQLClauseType.clselect)
                ' The first and last elements of the clause array are skipped.
                For j = 1 To safeUbound(y) - 1
                    x = Split(y(j), vbTab)
                    s = x(11)
                    If s.Length > 0 Then
                        If Me.doesExpContainAggFunction(s, False) Then
                            Return True
                        End If
                    End If
                Next
        End Select
    End Function

    Public Sub RaiseEventRequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer)
        ' Exceptions from listeners are swallowed so a failing handler does not reach the caller.
        Try
            RaiseEvent_(RequestCompleteEvent, New Object() {ReturnCode, ReturnData, EventTarget})
        Catch ex As Exception
            'do nothing
        End Try

    End Sub
    Public ReadOnly Property SEQUELconnection() As SEQUELconnection
        Get
            Return SQConnection
        End Get
    End Property

    ''' <summary>
    ''' Returns the same connection typed as Object, so callers bind to it late.
    ''' </summary>
    Private ReadOnly Property SQConnection400() As Object
        Get
            Return SQConnection
        End Get
    End Property

    Public Property ASoutRptSaveAfterPrint() As Boolean
        Get
            ' Each read of this setting reloads the report definition first.
            Call GetReportDef()
            Return mvarASoutRptSaveAfterPrint
        End Get
        Set(ByVal Value As Boolean)
            mvarASoutRptSaveAfterPrint = Value
        End Set
    End Property

    Public Property ASoutRptHoldOnOutQueue() As Boolean
        Get
            Call GetReportDef()
            Return mvarASoutRptHoldOnOutQueue
        End Get
        Set(ByVal Value As Boolean)
            mvarASoutRptHoldOnOutQueue = Value
        End Set
    End Property

    Public Property ASoutRptCopies() As Short
        Get
            Call GetReportDef()
            Return mvarASoutRptCopies
        End Get
        Set(ByVal Value As Short)
            mvarASoutRptCopies = Value
        End Set
    End Property
    Public ReadOnly Property DataAccessPath() As String
        Get
            Return mvarAccessPath
        End Get
    End Property
    ''' <summary>
    ''' The RRN and key-range properties return stored fields without loading any definition.
    ''' </summary>
    Public ReadOnly Property DataLowRRN() As Integer
        Get
            Return mvarLowRRN
        End Get
    End Property

    Public ReadOnly Property DataHighRRN() As Integer
        Get
            Return mvarHighRRN
        End Get
    End Property
    Public ReadOnly Property DataLowKeyValue() As String
        Get
            Return mvarLowKeyValue
        End Get
    End Property
    Public ReadOnly Property DataHighKeyValue() As String
        Get
            Return mvarHighKeyValue
        End Get
    End Property


    Public Property ASoutRptTitle() As String
        Get
            Call GetReportDef()
            Return mvarASoutRptTitle
        End Get
        Set(ByVal Value As String)
            mvarASoutRptTitle = Value
        End Set
    End Property

    Public Property ReportFormLength() As Short
        Get
            GetObjectDef()
            Return mvarRptFormLength
        End Get
        Set(ByVal Value As Short)
            mvarRptFormLength = Value
        End Set
    End Property

    Public Property ReportFormWidth() As Short
        Get

            GetObjectDef()
            Return mvarRptFormwidth
        End Get
        Set(ByVal Value As Short)
            mvarRptFormwidth = Value
        End Set
    End Property

    Public Property ReportFormOverflow() As Short
        Get
            GetObjectDef()
            Return mvarRptFormOverFlow
        End Get
        Set(ByVal Value As Short)
            mvarRptFormOverFlow = Value
        End Set
    End Property

    Public Property ReportLPI() As Short
        Get
            GetObjectDef()
            Return mvarRptLPI
        End Get
        Set(ByVal Value As Short)
            mvarRptLPI = Value
        End Set
    End Property

    Public Property ReportCPI() As Short
        Get
            Call GetObjectDef()
            ' Values of 60 or more are replaced by 16 before being returned, and the replacement
            ' is stored.
            If mvarRptCPI >= 60 Then mvarRptCPI = 16
            Return mvarRptCPI
        End Get
        Set(ByVal Value As Short)
            mvarRptCPI = Value
        End Set
    End Property

    Public ReadOnly Property ReportPageCount() As Short
        Get
            Return mvarRptPageCount
        End Get
    End Property
    Public Property ReportFooting() As String
        Get
            GetObjectDef()
            Return mvarRptFooting
        End Get
        Set(ByVal Value As String)
            mvarRptFooting = Value
        End Set
    End Property

    Public Property ReportFormType() As String
        Get
            Call GetObjectDef()
            Return mvarRptFormType
        End Get
        Set(ByVal Value As String)
            mvarRptFormType = Value
        End Set
    End Property

    Public Property ReportCopies() As Short
        Get
            Call GetObjectDef()
            Return mvarRptCopies
        End Get
        Set(ByVal Value As Short)
            mvarRptCopies = Value
        End Set
    End Property

    Public Property ReportHoldOnOutQueue() As Boolean
        Get
            Call GetObjectDef()
            Return mvarRptHoldOnOutQueue
        End Get
        Set(ByVal Value As Boolean)
            mvarRptHoldOnOutQueue = Value
        End Set
    End Property

    Public Property ReportSaveAfterPrint() As Boolean
        Get
            Call GetObjectDef()
            Return mvarRptSaveAfterPrint
        End Get
        Set(ByVal Value As Boolean)
            mvarRptSaveAfterPrint = Value
        End Set
    End Property

    Friend Sub GetObjectDef(Optional ByVal Refresh As Boolean = False)
        ' A static local in an instance method is kept per object, so the definition loads once
        ' unless Refresh is passed.
        Static fs As Boolean
        Try
            If Refresh Or Not fs Then
                fs = True
                VPConnector.DebugPrint(String.Format("SEQUELobject_GetObjectDef: {0}/{1} ({2})", ObjectLibrary, ObjectName, ObjectTypeA(CType(-1, ObjectTypeEnum))), True)
                Select Case ObjectType
                    Case ObjectTypeEnum.View
                        GetViewDef(Refresh)
                    Case ObjectTypeEnum.HostReport, ObjectTypeEnum.ClientReport
                        GetReportDef()
                        Select Case mvarBaseObjectType
                            ' Reports built on a script view load the script under the view's name
                            ' and library; all other reports load the view definition.
                            Case "SQLSCRV", "SQLSCRVP"
                                mvarScriptName = mvarViewName
                                mvarScriptLibrary = mvarViewLibrary
                                GetScriptD()
                            Case Else
                                GetViewDef(False)
                        End Select
                    Case ObjectTypeEnum.Table
                        GetViewDep()
                    Case ObjectTypeEnum.ClientTable
                        GetViewDep()
                        Select Case mvarBaseObjectType
                            Case "SQLSCRV", "SQLSCRVP"
                                mvarScriptName = mvarViewName
                                mvarScriptLibrary = mvarViewLibrary
                                GetScriptD()
                        End Select
                    Case ObjectTypeEnum.script
                        If lenb(mvarScriptName) > 0 And lenb(mvarScriptLibrary) > 0 And mvarScriptName <> "*" Then
                            GetScriptD()
                        Else
                            ' A script without a usable name and library is not marked as loaded,
                            ' so a later call tries again.
                            fs = False
                        End If
                    Case ObjectTypeEnum.Application
                        GetApplicationDef()
                End Select
                ' Extended text is loaded after each type-specific load.
                LoadExtendedText()
            End If
        Catch ex As Exception
            ' Any failure is raised again with the error number and the exception message.
            Err.Raise(Err.Number, , ex.Message)
        End Try
    End Sub

End Class
