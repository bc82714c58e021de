' Builds fixed-layout request records and command strings, places them on AS400 data queues
' through SQConnection, and then calls a host program to carry out the request. Report and script
' submission each write a job description and output queue record. When SchedDate is not
' "*CURRENT" they first send a schedule entry, chosen as a robot command, a dated SBMJOB record or
' an ADDJOBSCDE command. Every queue key is the object name padded to ten characters plus a
' suffix, and the queue is flushed before each send. SubmitAS400Request and CrtView both pass a
' padded parameter to CallPgm, read status from the returned parameter text and keep a
' nine-character marker from the return string.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

#Region "Private Members"
#Region "Scheduler Stuff"
#End Region
#End Region

#Region "Private sub routines"
    ''' <summary>
    ''' Builds a 102-column record: 1-20 job description name and library, 21-40 output queue name
    ''' and library, 41-90 report title, 91-93 copies, 94-97 hold flag, 98-101 save flag, and then
    ''' asks the host to run SBMREPOR.
    ''' </summary>
    Private Sub SbmASReport(ByRef EventTarget As Integer)
        Dim Job As New FixedLengthString(10)
        Dim [Lib] As New FixedLengthString(10)
        Dim Temp As String
        Dim DQKey As String
        Dim DQCmd As String
        Dim reOpf As Short
        Dim Cmdbuf(102) As Byte
        Dim TextBuf(50) As Byte

        ' Any date other than "*CURRENT" sends a schedule entry under its own "JOBSCH" key before
        ' the report record is queued.
        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If

        ' Object "SALES" gives key "SALES     REPORT"; names longer than ten characters are cut to
        ' ten.
        DQKey = Left(mvarObjectName & Space(10), 10) & "REPORT"

        ' Flushing removes entries left under this key by an earlier submit, so the host reads
        ' only this record.
        SQConnection.DQFlush(DQKey)

        DQCmd = Space(102)

        Temp = ASoutJobDescription
        ' reOpf is the position just before the slash. "QGPL/QDFTJOBD" gives InStr 5, reOpf 4,
        ' library "QGPL" and name "QDFTJOBD". With no slash InStr is 0 and reOpf -1, and a leading
        ' slash gives 0; both take the "*N" branch with the whole text as the name.
        reOpf = CShort(InStr(Temp, "/") - 1)
        If reOpf > 0 Then
            [Lib].Value = Mid(Temp, 1, reOpf)
            Job.Value = Mid(Temp, reOpf + 2)
        Else
            [Lib].Value = "*N"
            Job.Value = Temp
        End If

        ' Job and Lib are ten-character fixed strings, so each overlay fills exactly its
        ' ten-column slot.
        Mid(DQCmd, 1, 10) = Job.Value
        Mid(DQCmd, 11, 10) = [Lib].Value

        Temp = mvarASoutQueue
        reOpf = CShort(InStr(Temp, "/") - 1)
        If reOpf > 0 Then
            [Lib].Value = Mid(Temp, 1, reOpf)
            Job.Value = Mid(Temp, reOpf + 2)
        Else
            [Lib].Value = "*N"
            Job.Value = Temp
        End If

        Mid(DQCmd, 21, 10) = Job.Value
        Mid(DQCmd, 31, 10) = [Lib].Value
        ' Copies are zero-filled to three digits: 2 becomes "002", and 1234 keeps only "234".
        Mid(DQCmd, 91, 3) = Right("000" & mvarASoutRptCopies, 3)
        If mvarASoutRptHoldOnOutQueue Then
            Temp = "*YES"
        Else
            ' "*NO " carries a trailing space so both choices fill the four-column slot.
            Temp = "*NO "
        End If
        Mid(DQCmd, 94, 4) = Temp
        If mvarASoutRptSaveAfterPrint Then
            Temp = "*YES"
        Else
            Temp = "*NO "
        End If
        Mid(DQCmd, 98, 4) = Temp

        ' The whole record is converted with columns 41-90 still blank. The title is converted
        ' separately into a 50-byte buffer first filled with converted spaces, so a short title
        ' stays space-padded.
        SQConnection.ConvertToEBCDICBytes(DQCmd, Cmdbuf, 0)
        SQConnection.ConvertToEBCDICBytes(Space(50), TextBuf, 0)
        SQConnection.ConvertToEBCDICBytes(mvarASoutRptTitle, TextBuf, 0)
        ' Overlays the 50 title bytes at offset 40, which is column 41, between the output queue
        ' and the copies field.
        CopyMemory(Cmdbuf(40), TextBuf(0), 50)
        ' Sent as binary because the buffer already holds converted bytes.
        SQConnection.DQSndRcvBin("S", DQKey, Cmdbuf, 102, False)

        SubmitAS400Request("SBMREPOR", EventTarget)

    End Sub

    ''' <summary>
    ''' Uses the same first 40 columns as the report record, leaves the rest blank, sends it as text
    ''' and then requests SBMSCRIPT.
    ''' </summary>
    Private Sub SbmASScript(ByRef EventTarget As Integer)
        Dim Job As New FixedLengthString(10)
        Dim [Lib] As New FixedLengthString(10)
        Dim Temp As String
        Dim DQKey As String
        Dim DQCmd As String
        Dim reOpf As Short

        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If

        DQKey = Left(mvarObjectName & Space(10), 10) & "SCRIPT"

        SQConnection.DQFlush(DQKey)

        DQCmd = Space(102)

        Temp = ASoutJobDescription
        reOpf = CShort(InStr(Temp, "/") - 1)
        If reOpf > 0 Then
            [Lib].Value = Mid(Temp, 1, reOpf)
            Job.Value = Mid(Temp, reOpf + 2)
        Else
            [Lib].Value = "*N"
            Job.Value = Temp
        End If

        Mid(DQCmd, 1, 10) = Job.Value
        Mid(DQCmd, 11, 10) = [Lib].Value

        Temp = mvarASoutQueue
        reOpf = CShort(InStr(Temp, "/") - 1)
        If reOpf > 0 Then
            [Lib].Value = Mid(Temp, 1, reOpf)
            Job.Value = Mid(Temp, reOpf + 2)
        Else
            [Lib].Value = "*N"
            Job.Value = Temp
        End If

        Mid(DQCmd, 21, 10) = Job.Value
        Mid(DQCmd, 31, 10) = [Lib].Value

        SQConnection.DQSndRcv("S", DQKey, DQCmd, False)
        SubmitAS400Request("SBMSCRIPT", EventTarget)

    End Sub

#End Region

#Region "Host requests"

    ''' <summary>
    ''' sMsg is ByRef, so the caller's string changes: first to the padded request, then to the host
    ''' exit message when an event target is given. The returned value is the 256-character program
    ''' parameter.
    ''' </summary>
    Public Function SubmitAS400Request(ByRef sMsg As String, Optional ByRef EventTarget As Integer = -1) As String
        sMsg = Left(sMsg & Space(10), 10)
        ' "SBMREPOR" becomes "SBMREPOR  " followed by "library/object" and 20 spaces; the library
        ' is right-trimmed.
        sMsg = sMsg & String.Format("{0}/{1}{2}", RTrim(mvarObjectLibrary), mvarObjectName, Space(20))

        Dim sParm, sRtn As String
        Dim RetCode As RequestReturnCodes

        DebugPrint(String.Format("SEQUELobject_SubmitAS400Request: {0}", sMsg), True)

        With SQConnection
            .PgmParm = sMsg
            .CallPgm("Missing")
            sParm = .GetPgmParm(256)
            sRtn = SQConnection.PgmReturn
            ' A character above null at position 8 marks a returned marker, and positions 8-16 are
            ' kept in mvarMrkValue. CrtView applies the same test.
            If Mid(sRtn, 8, 1) > vbNullChar Then mvarMrkValue = Mid(sRtn, 8, 9)

            ' The default target of -1 raises no completion event; only the parameter text is
            ' returned.
            If Not EventTarget = -1 Then
                ' "ERR" in columns 32-34 of the parameter marks a failed request; anything else
                ' counts as Normal.
                If Mid(sParm, 32, 3) = "ERR" Then
                    RetCode = RequestReturnCodes.UnIdentified
                Else
                    RetCode = RequestReturnCodes.Normal
                End If

                sMsg = .GetExitMsg("*LAST", "")
                Try
                    DebugPrint(String.Format("SEQUELobject_SubmitAS400Request: ExitMsg={0}", sMsg), True)
                    RaiseRequestCompleteEvent(New Object() {RetCode, sMsg, EventTarget})
                    ' The message box appears only when no handler is attached and the request
                    ' failed. Exceptions from the handlers or the box are swallowed.
                    If RequestCompleteEvent Is Nothing And RetCode = RequestReturnCodes.UnIdentified Then
                        safeMsgBox("There was an error submitting the host request. See joblog.", MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    End If
                Catch ex As Exception
                End Try
            End If
        End With

        Return sParm
    End Function

#End Region

#Region "Private functions"

#Region "Scheduling"
    ''' <summary>
    ''' All three schedule forms share the name plus "JOBSCH" key. SBMJOB is used only when running
    ''' by SQL with a statement over 290 characters; otherwise ADDJOBSCDE is used.
    ''' </summary>
    Private Sub SbmSched()
        'Builds DQ entry for job scheduler
        Dim DQKey As String


        DQKey = Left(mvarObjectName & Space(10), 10) & "JOBSCH"

        SQConnection.DQFlush(DQKey)

        If SchedDate = "*ROBOT" Then
            SbmSchedRobot(DQKey)
        Else
            If mvarRunUsingSQL And Len(mvarSQLstmt) > 290 Then
                SbmSchedSimple(DQKey)
            Else
                SbmSchedEntry(DQKey)
            End If

        End If
    End Sub

    Private Sub SbmSchedRobot(ByVal sDQKey As String)
        'Builds DQ entry for job scheduler
        Dim Cmd As String
        Dim Retc As Integer

        Dim i As Integer

        ' A blank library defaults to "ROBOTLIB". The command's return code is kept in Retc but
        ' not tested.
        If Len(Trim(mvarSchedRobotCmdLib)) = 0 Then mvarSchedRobotCmdLib = "ROBOTLIB"
        Retc = SQConnection.RunAS400Command("ADDLIBLE " & mvarSchedRobotCmdLib & " POSITION(*LAST)", False)

        Cmd = ("RBTBCHUPD ")
        Cmd = Cmd & "JOBNAME(" & mvarSchedRobotName & ") "
        Cmd = Cmd & "JOBTYPE(C) "
        Cmd = Cmd & "APPL(VIEWPOINT) "
        ' Single quotes are doubled so the description stays one quoted value.
        Cmd = Cmd & "DESC('" & Replace(mvarSchedRobotDesc, "'", "''") & "') "
        Cmd = Cmd & "TIMES("
        ' Only slots 0-7 are read, and "0000" slots are skipped, so no times gives "TIMES() ".
        For i = 0 To 7
            ' If they chose 8 from the schedule screen, we get mvarSchedRobotTime(8) = "0000", but don't do anything with it
            'AS400 screen has no times = "0000" display
            If mvarSchedRobotTime(i) <> "0000" Then
                Cmd = Cmd & mvarSchedRobotTime(i) & " "
            End If
        Next i
        Cmd = Cmd & ") "

        ' Indexes 0-6 run Monday through Sunday.
        Cmd = Cmd & "RUN_MON(" & Trim(mvarSchedRobotRun(0)) & ") "
        Cmd = Cmd & "RUN_TUES(" & Trim(mvarSchedRobotRun(1)) & ") "
        Cmd = Cmd & "RUN_WED(" & Trim(mvarSchedRobotRun(2)) & ") "
        Cmd = Cmd & "RUN_THURS(" & Trim(mvarSchedRobotRun(3)) & ") "
        Cmd = Cmd & "RUN_FRI(" & Trim(mvarSchedRobotRun(4)) & ") "
        Cmd = Cmd & "RUN_SAT(" & Trim(mvarSchedRobotRun(5)) & ") "
        Cmd = Cmd & "RUN_SUN(" & Trim(mvarSchedRobotRun(6)) & ") "

        Cmd = Cmd & "USER(" & SQConnection.UserID & ") "

        DebugPrint("SEQUELobject_SbmSchedRobot: " & Cmd, True)

        ' The robot command text itself is the queue entry; nothing runs it here.
        SQConnection.DQSndRcv("S", sDQKey, Cmd, False)
    End Sub

    ''' <summary>
    ''' Record is "SBMJOB    " then the date with a two-digit year in the job's format, then
    ''' HH:MM:00 with no gap. Month 3, day 7, text ending "25", MDY with "/" and time 14:05 give
    ''' "SBMJOB    03/07/2514:05:00".
    ''' </summary>
    Private Sub SbmSchedSimple(ByRef sDQKey As String)
        'Builds DQ entry for SBMJOB
        Dim wkString As String
        Dim wkJobDate As String

        Dim wkMM As New FixedLengthString(2)
        Dim wkDD As New FixedLengthString(2)
        Dim wkYY As New FixedLengthString(2)
        Dim wkHH As New FixedLengthString(2)
        Dim wkMS As New FixedLengthString(2)
        Dim wkDS As New FixedLengthString(1)

        wkDS.Value = SQConnection.JobDateSepA

        wkString = "SBMJOB    "

        wkMM.Value = Right("0" & Month(CDate(SchedDate)), 2)
        wkDD.Value = Right("0" & DateAndTime.Day(CDate(SchedDate)), 2)
        ' The year comes from the last two characters of SchedDate, not from CDate, so the text
        ' must end in the year digits.
        wkYY.Value = Right(SchedDate, 2)
        Select Case SQConnection.JobDateFormat
            Case ExecDateFormatEnum.MDY
                wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkMM.Value, wkDS.Value, wkDD.Value, wkYY.Value)
            Case ExecDateFormatEnum.DMY
                wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkDD.Value, wkDS.Value, wkMM.Value, wkYY.Value)
            Case ExecDateFormatEnum.YMD
                wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkYY.Value, wkDS.Value, wkMM.Value, wkDD.Value)
            Case Else
                ' Unrecognised job date formats fall back to month-day-year order.
                wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkMM.Value, wkDS.Value, wkDD.Value, wkYY.Value)
        End Select

        wkString = wkString & wkJobDate

        wkHH.Value = Right("0" & Hour(CDate(Schedtime)), 2)
        wkMS.Value = Right("0" & Minute(CDate(Schedtime)), 2)
        wkString = wkString & String.Format("{0}:{1}:00", wkHH.Value, wkMS.Value)

        SQConnection.DQSndRcv("S", sDQKey, wkString, False)
    End Sub

    Private Sub SbmSchedEntry(ByRef sDQKey As String)
        'Builds DQ entry for ADDJOBSCDE
        Dim wkString As String
        Dim wkDays As String
        Dim wkJobDate As String

        Dim wkMM As New FixedLengthString(2)
        Dim wkDD As New FixedLengthString(2)
        Dim wkYYYY As New FixedLengthString(4)
        Dim wkHH As New FixedLengthString(2)
        Dim wkMS As New FixedLengthString(2)
        Dim wkDS As New FixedLengthString(1)

        wkDS.Value = SQConnection.JobDateSepA

        wkString = "ADDJOBSCDE FRQ("

        ' SAVE is set only for *ONCE; weekly and monthly schedules carry no SAVE value.
        Select Case SchedFreq
            Case ScheduleFrequency.schonce
                wkString = wkString & "*ONCE) SAVE("
                If SchedRetain Then
                    wkString = wkString & "*YES) "
                Else
                    wkString = wkString & "*NO) "
                End If
            Case ScheduleFrequency.schweekly
                wkString = wkString & "*WEEKLY) "
            Case ScheduleFrequency.schmonthly
                wkString = wkString & "*MONTHLY) "
        End Select

        ' Each chosen weekday adds a token with a trailing space; Monday and Friday give "*MON
        ' *FRI ". No days gives "*NONE". RTrim removes the last space when SCDDAY is written.
        If SchedDay(ScheduleDay.SchMon) Then wkDays = "*MON "
        If SchedDay(ScheduleDay.SchTues) Then wkDays = wkDays & "*TUE "
        If SchedDay(ScheduleDay.SchWed) Then wkDays = wkDays & "*WED "
        If SchedDay(ScheduleDay.SchThurs) Then wkDays = wkDays & "*THU "
        If SchedDay(ScheduleDay.SchFri) Then wkDays = wkDays & "*FRI "
        If SchedDay(ScheduleDay.SchSat) Then wkDays = wkDays & "*SAT "
        If SchedDay(ScheduleDay.SchSun) Then wkDays = wkDays & "*SUN "
        If wkDays = "" Then wkDays = "*NONE"

        ' "*NONE" skips date parsing and leaves wkJobDate empty. This form uses a four-digit year,
        ' unlike the SBMJOB record.
        If SchedDate <> "*NONE" Then
            wkMM.Value = Right("0" & CStr(Month(CDate(SchedDate))), 2)
            wkDD.Value = Right("0" & CStr(DateAndTime.Day(CDate(SchedDate))), 2)
            wkYYYY.Value = CStr(Year(CDate(SchedDate)))
            Select Case SQConnection.JobDateFormat
                Case ExecDateFormatEnum.MDY
                    wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkMM.Value, wkDS.Value, wkDD.Value, wkYYYY.Value)
                Case ExecDateFormatEnum.DMY
                    wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkDD.Value, wkDS.Value, wkMM.Value, wkYYYY.Value)
                Case ExecDateFormatEnum.YMD
                    wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkYYYY.Value, wkDS.Value, wkMM.Value, wkDD.Value)
                Case Else
                    wkJobDate = String.Format("{0}{1}{2}{1}{3}", wkMM.Value, wkDS.Value, wkDD.Value, wkYYYY.Value)
            End Select
        End If

        ' SCDDATE and SCDDAY interact.
        ' Use *MONTHSTR or *MONTHEND to mean first or last and SCDDAY is ignored.
        If SchedDay(ScheduleDay.SchFirst) Then
            wkString = wkString & "SCDDATE(*MONTHSTR) "
        ElseIf SchedDay(ScheduleDay.Schlast) Then
            wkString = wkString & "SCDDATE(*MONTHEND) "
        ElseIf wkDays = "*NONE" Then
            ' An explicit date is sent only when no weekday is chosen; with weekdays the date is
            ' *NONE and SCDDAY controls the run days.
            wkString = wkString & String.Format("SCDDATE('{0}') ", wkJobDate)
        Else
            wkString = wkString & "SCDDATE(*NONE) "
        End If

        wkHH.Value = Right("0" & CStr(Hour(CDate(Schedtime))), 2)
        wkMS.Value = Right("0" & CStr(Minute(CDate(Schedtime))), 2)
        wkString = wkString & String.Format("SCDTIME('{0}:{1}:00') ", wkHH.Value, wkMS.Value)

        wkString = wkString & String.Format("SCDDAY({0}) ", RTrim(wkDays))

        ' For monthly schedules with weekdays, the chosen weeks become RELDAYMON. Weeks 0 and 5
        ' give "RELDAYMON(1 *LAST )", and no weeks leaves the parameter out. wkDays is reused only
        ' after SCDDAY is written.
        If wkDays <> "*NONE" And SchedFreq = ScheduleFrequency.schmonthly Then
            wkDays = ""
            If SchedWeek(0) Then wkDays = "1 "
            If SchedWeek(1) Then wkDays = wkDays & "2 "
            If SchedWeek(2) Then wkDays = wkDays & "3 "
            If SchedWeek(3) Then wkDays = wkDays & "4 "
            If SchedWeek(4) Then wkDays = wkDays & "5 "
            If SchedWeek(5) Then wkDays = wkDays & "*LAST "

            If wkDays <> "" Then
                wkString = wkString & String.Format("RELDAYMON({0}) ", wkDays)
            End If
        End If

        wkString = wkString & "RCYACN("
        ' Run, hold and skip map to *SBMRLS, *SBMHLD and *NOSBM.
        Select Case SchedRecovery
            Case ScheduleRecovery.schRun
                wkString = wkString & "*SBMRLS) "
            Case ScheduleRecovery.schHold
                wkString = wkString & "*SBMHLD) "
            Case ScheduleRecovery.schSkip
                wkString = wkString & "*NOSBM) "
        End Select

        SQConnection.DQSndRcv("S", sDQKey, wkString, False)
    End Sub

#End Region

#End Region

#Region "Protected sub routines"


    ''' <summary>
    ''' Joins library, separator and object, then pads short results with spaces to 21 characters so
    ''' later CRTVIEW fields start at a fixed column. Results of 21 characters or more are returned
    ''' unchanged.
    ''' </summary>
    Protected Function PadQName(ByVal sLibrary As String, ByVal sObject As String) As String
        Dim Result As String

        Result = sLibrary & FILE_SEPARATOR & sObject
        If Result.Length < 21 Then
            ' 10 + 10 + 1 for slash
            Result = Left(Result & Space(20), 21)
        End If
        Return Result
    End Function

#End Region

#Region "Public functions"

    ''' <summary>
    ''' The PDF overlay is saved only after the view is created, and only when it differs from its
    ''' initial value.
    ''' </summary>
    Public Function CreateView(ByVal sLibrary As String, ByVal sObject As String) As Boolean
        CreateView = CrtView(sLibrary, sObject, False)
        If CreateView Then checkPDFoverlay(sLibrary, sObject)
    End Function
    Private Sub checkPDFoverlay(Optional ByVal objLibrary As String = "", Optional ByVal objName As String = "")

        If mvarInitialPDFoverlay <> mvarPDFoverlay Then
            savePDFoverlay(objLibrary, objName)
        End If

    End Sub
    ''' <summary>
    ''' Empty SQL returns False without calling the host. Vspec is added only when variables exist
    ''' and this is not a merge. SQL and attributes are assembled under the view name before the
    ''' CRTVIEW call. The record holds "CRTVIEW   ", the 21-character qualified name, 20 columns of
    ''' database and 20 of syntax.
    ''' </summary>
    Public Function CrtView(ByRef sLibrary As String, ByRef sView As String, Optional ByRef MERGETYP As Boolean = False) As Boolean
        Dim sMsg As String

        ' Any runtime error jumps to CrtPFErr, which returns False.
        On Error GoTo CrtPFErr

        If lenb(mvarSQLstmt) = 0 Then Exit Function

        ' Add any Vspec
        If Me.SEQUELvariables.count > 0 And MERGETYP = False Then
            AssembleVspec(sView, VspecTypeEnum.CrtViewVspec)
        End If

        ' Add SQL stmt
        AssembleSQL(sView, MERGETYP, "")
        AssembleAttr(sView, True)

        ' build runtime command
        sMsg = "CRTVIEW   " & PadQName(sLibrary, sView) & Left(DataBase & Space(20), 20)
        sMsg = sMsg & Left(Syntax & Space(20), 20)

        Dim specstmt As String
        With SQConnection
            .PgmParm = sMsg
            .CallPgm("Missing")
            sMsg = .PgmReturn
        End With
        If Mid(sMsg, 8, 1) > vbNullChar Then
            mvarMrkValue = Space(9)
            mvarMrkValue = Mid(sMsg, 8, 9)
        End If

        With SQConnection
            ' Columns 32-35 of the returned parameter are blank on success; any other text means
            ' failure.
            sMsg = .GetPgmParm(35)
            specstmt = Mid(sMsg, 32, 4)

            If specstmt <> Space(4) Then
                CrtView = False
            Else
                CrtView = True
            End If
        End With

        If CrtView = True Then
            ' Views named with "SQLE" skip the read-only reset, the remarks update and the
            ' extended text save. Remarks are passed through QuoteDouble before being sent.
            If Left(sView, 4) <> "SQLE" Then
                mvarViewReadOnly = False
                If lenb(mvarObjectRemarks) > 0 Then
                    specstmt = mvarObjectRemarks
                    specstmt = QuoteDouble(specstmt)
                    ChangeObjectInformation(sLibrary, sView, specstmt)
                End If
                SaveExtendedText(ObjectText, sLibrary, sView)
            End If
        End If

        Exit Function

CrtPFErr:
        CrtView = False
        Exit Function

    End Function

#End Region

End Class
