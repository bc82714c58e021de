' Submits a SEQUEL object's output requests to the host through data queues and program calls on
' the shared SQConnection. Each submission routine first flushes a 16-character queue, named from
' the object name padded to 10 plus a 6-character suffix. It then writes a fixed-column parameter
' record into that queue and hands a request verb such as SBMEXEC, SBMREPOR or SBMPRINT to
' SubmitAS400Request. SbmASSend queues email options first and then chains to the print path, the
' document path or a host-report submission. RunVPCommand sends a command to the host program,
' passing long commands through a data queue, while ResigRunRQS relays queued script steps as
' RequestComplete events. EndExec closes an open view and resets the buffer counters.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports SequelParserInterop
Partial Public Class SEQUELobject
    Inherits System.MarshalByRefObject

    ' Output Control MOs
    ' output documents

    Private Sub ResigRunRQS(ByRef EventTarget As Integer)
        Dim DQ As String
        Dim OutData As String
        Dim VPData As String
        Dim i As Short
        Dim j As Short

        ' Drains queued script output in two passes, and an empty read ends each pass. The first
        ' pass reads the queue named after this object (name padded to 10 plus "RUNRQS", so "ABC"
        ' gives "ABC       RUNRQS"). The second pass reads the blank-named "          RUNRQS"
        ' queue.
        DQ = Left(mvarObjectName & Space(10), 10) & "RUNRQS"
        Do
            SQConnection.DQSndRcv("R", DQ, OutData, False)
            Do While lenb(OutData) > 0
                'get any new variables that have been set
                i = InStr(OutData, "SETVAR((")
                If i > 0 Then
                    VPData = Mid(OutData, i)
                    ' Keeps the clause through its closing "))" and one more character, and drops
                    ' whatever follows; the text before SETVAR(( is kept unchanged.
                    VPData = Left(VPData, InStr(VPData, "))") + 2)
                    OutData = Left(OutData, i - 1) & VPData
                Else
                    'get next script
                    If Left(OutData, 7) = "VPSHELL" Then
                        ' A VPSHELL entry only names the script: its first 16 characters are used
                        ' as the queue name to read the script body, which replaces OutData and is
                        ' tagged with "VPSHELL ".
                        SQConnection.DQSndRcv("R", Left(OutData, 16), OutData, False)
                        OutData = "VPSHELL " & OutData
                    End If
                End If
                ' Handler exceptions are swallowed so one failing listener cannot stop the queue
                ' from being drained.
                Try
                    RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.ScriptStep, OutData, EventTarget})
                Catch ex As Exception

                End Try
                ' Reading the next entry at the bottom of the loop is what ends the inner loop
                ' once the queue returns nothing.
                SQConnection.DQSndRcv("R", DQ, OutData, False)
            Loop
            ' After the blank-named pass, the leading-space check ends the outer loop; an object
            ' name beginning with a space therefore gives only one pass.
            If Left(DQ, 1) = " " Then
                Exit Do
            Else
                DQ = Space(10) & "RUNRQS"
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Returns through RData a 7-character message id, the returned identifier and any follow-up
    ''' data, and sets RCode to classify the outcome of the host program call.
    ''' </summary>
    Public Sub RunVPCommand(ByRef RCode As RequestReturnCodes, ByRef RData As String, Optional ByVal COMFormHwnd As Integer = 0)
        'this procedure processes a VP command from the application
        'it is usually called from WS_EXEC
        'RCode contains the return code
        'RData contains any return data
        'both on entry and on exit
        'it makes either single or multiple execute calls to WS_EXEC
        Dim i As Short
        Dim j As Short
        Dim LenData As Short
        Dim DQ As String
        Dim DQData As String
        Dim DQLen As Short
        Dim ParmData As String
        Dim ReturnData As String
        Dim MSGDTA As String
        Dim PgmCon As SEQUELconnection

        PgmCon = SQConnection

        ParmData = Trim(RData)
        DebugPrint("SEQUELObject_RunVPCmd: " & ParmData, True)

        LenData = Len(ParmData)
        ' Commands of up to 190 characters go inline: "CMDEXEC   " plus the command padded to 190
        ' gives a 200-character parameter.
        If LenData <= 190 Then
            ParmData = "CMDEXEC   " & ParmData & Space(190 - LenData)
        Else
            'write to a data queue and submit that to CL command 
            DQ = "V" & Left(ObjectName & Space(9), 9) & "CMDEXC"
            PgmCon.DQFlush(DQ)

            DQLen = 2000
            ' Sends the command in 2000-character pieces with a shorter last piece. For 4500
            ' characters, pieces start at 1, 2001 and 4001, and at j=4001 DQLen becomes
            ' 4500-4001+1 = 500.
            For j = 1 To LenData Step 2000
                If LenData - j < 2000 Then DQLen = LenData - j + 1
                DQData = Mid(ParmData, j, DQLen)
                PgmCon.DQSndRcv("S", DQ, DQData, False)
            Next j
            ' The program is then told only the queue, as the first 10 characters of its name
            ' after a 10-character verb.
            ParmData = "CMDDTAQ   " & Left(DQ, 10)
        End If

        'call WS_Exec
        PgmCon.PgmParm = ParmData
        PgmCon.CallPgm(MSGDTA)

        ReturnData = PgmCon.PgmReturn
        ' When column 8 of the returned parameter holds data, the nine characters from there are
        ' the identifier; they complete the 16-character "V" + identifier + "SETVAR" queue name
        ' read below.
        If Mid(ReturnData, 8, 1) > vbNullChar Then ReturnData = Mid(ReturnData, 8, 9)

        If lenb(MSGDTA) = 0 Then
            'normal return code
            RCode = RequestReturnCodes.Normal
            ' Seven blanks keep the message-id field at a fixed width so RData can be parsed by
            ' position.
            MSGDTA = "       "
            ParmData = ""
        ElseIf MSGDTA = "RNP2000" Then
            ' If variables are waiting on the SETVAR queue, they are appended after " /".
            ' Otherwise the first 16 characters of the returned parameter name a queue whose entry
            ' becomes a VPSHELL script. If both reads are empty, the returned parameter is passed
            ' on as is.
            RCode = RequestReturnCodes.HostRequest
            ' get Host data from returnede data q
            ParmData = PgmCon.GetPgmParm(200)
            PgmCon.DQSndRcv("R", "V" & ReturnData & "SETVAR", DQData, False)
            If lenb(DQData) > 0 Then
                ParmData = Trim(ParmData) & " /" & CompressWhiteSpace(DQData)
            Else
                PgmCon.DQSndRcv("R", Left(ParmData, 16), DQData, False)
                If lenb(DQData) > 0 Then
                    ParmData = "VPSHELL " & DQData
                    DebugPrint("SEQUELObject_RunVPCommand: " & ParmData, True)

                End If
            End If
        Else
            ' For any other message id, ParmData still holds the outgoing command parameter, so it
            ' is echoed back in RData.
            RCode = RequestReturnCodes.UnIdentified
        End If
        PgmCon = Nothing
        RData = MSGDTA & ReturnData & ParmData
        DebugPrint("SEQUELObject_RunVPCommand RData: " & RData, True)
    End Sub

    Private Sub EndExec()
        ' Closes the host-side view only for View or Table objects, using a DSPDATA request that
        ' carries the mvarODPMrk marker.
        If mvarViewIsOpen Then
            If ObjectReturnType = ObjectTypeEnum.View Or ObjectReturnType = ObjectTypeEnum.Table Then
                Dim DSPDATA As String = "DSPDATA   " & mvarODPMrk & " X          9999"

                Dim currentCon As SEQUELconnection
                currentCon = SQConnection
                currentCon.PgmParm = DSPDATA
                currentCon.CallPgm("Missing")
                currentCon = Nothing
            End If

            mvarViewIsOpen = False
        End If
        ' The buffer position, queued record count and end-of-file indicator are reset even when
        ' no view was open.
        mvarBufferStart = 0
        mvarRecordsInQueue = 0
        mvarEOF_IND = 0
    End Sub

    Private Sub SbmASSend(ByRef EventTarget As Integer)
        ' Objective: Submit AVANTI Email
        ' Parameters: EventTarget - Window Handle of the Target that wants to receive any Status events
        ' Returns: RaiseRequestComplete event with return status information
        '
        Dim DQ As String
        Dim DQData As String
        Dim idata As String
        Dim CC As String
        Dim DataLen As Integer
        Dim TextData As String

        ' Email options go to the object's "EMAIL " queue, which is flushed first so options from
        ' an earlier send are not reused.
        idata = Left(mvarObjectName & Space(10), 10) & "EMAIL "
        SQConnection.DQFlush(idata)
        ' Single quotes are doubled because each address ends up inside the quoted
        ' RECIPIENT('...') value.
        CC = Replace(mvarEmailAddress, "'", "''")
        DQData = "RECIPIENT('" & CC
        DataLen = 11 + Len(Trim(CC))
        If mvarEmailCC <> "" Then
            CC = Replace(mvarEmailCC, "'", "''")
            ' Copy and blind-copy addresses join the same recipient list after ";(cc)" and
            ' ";(bcc)" markers.
            DQData = Mid(DQData, 1, DataLen) & ";(cc)" & CC
            DataLen = DataLen + 5 + Len(Trim(CC))
        End If
        If mvarEmailBCC <> "" Then
            CC = Replace(mvarEmailBCC, "'", "''")
            DQData = Mid(DQData, 1, DataLen) & ";(bcc)" & CC
            DataLen = DataLen + 6 + Len(Trim(CC))
        End If
        DQData = Mid(DQData, 1, DataLen) & "')"
        DataLen = DataLen + 2
        'Subject Line for HOSTREPORT was added in 5.7j3o
        'However Host Reporter did not support the subject line.
        'Only IFS_AVANTI supports Subject Lines for HOSTREPORT invocation.
        'We can only send subject line for HostReporter when Document Output (ie ARI) is used.
        If mvarEmailSubject <> "" And ObjectReturnType <> ObjectTypeEnum.HostReport And mvarASoutFileType <> "*RTF" Then
            ' And binds tighter than Or, so a subject is sent for any non-PDF type, and for PDF
            ' only when the connection's version string compares at or above "11.04.000000".
            If mvarASoutFileType = "*PDF" And SQConnection.SEQUELVersion >= "11.04.000000" Or mvarASoutFileType <> "*PDF" Then
                CC = mvarEmailSubject
                QuoteDouble(CC)
                DQData = Mid(DQData, 1, DataLen) & " TEXT('" & CC & "')"
                DataLen = DataLen + 9 + Len(CC)
            End If
        End If

        If mvarEmailMessage <> "" Then
            CC = RTrim(mvarEmailMessage)
            CC = QuoteDouble(CC)
            DQData = Mid(DQData, 1, DataLen) & " EMLMSG('" & CC & "')"
            DataLen = DataLen + 11 + Len(CC)
        End If
        ' Host reports and RTF output carry OUTQ(*NONE).
        If ObjectReturnType = ObjectTypeEnum.HostReport Or mvarASoutFileType = "*RTF" Then
            DQData = Mid(DQData, 1, DataLen) & " OUTQ(*NONE)"
            DataLen = DataLen + 12
        End If

        SQConnection.DQSndRcv("S", idata, DQData, False)

        ' The options must be queued before the output request is submitted. RTF is produced
        ' through the print path and other non-report types through the document path, and the
        ' routine returns once either has run.
        If ObjectReturnType <> ObjectTypeEnum.HostReport Then
            If mvarASoutFileType = "*RTF" Then
                SbmASPrint(EventTarget)
            Else
                SbmASOutDoc(EventTarget)
            End If
            Exit Sub
        End If

        'Submit Host Report
        idata = Left(mvarObjectName & Space(10), 10) & "EXECUT"
        SQConnection.DQFlush(idata)
        ' Host reports get a 108-character EXECUT record that holds only the file type at column
        ' 94 (*SDF is sent as *TEXT) and *YES at column 104.
        DQData = Space(108)
        If mvarASoutFileType = "*SDF" Then
            Mid(DQData, 94, 10) = "*TEXT     "
        Else
            Mid(DQData, 94, 10) = ASoutFileTypeStr
        End If
        Mid(DQData, 104, 4) = "*YES"
        SQConnection.DQSndRcv("S", idata, DQData, False)
        SbmASReport(EventTarget)

    End Sub

    Private Sub SbmASOutDoc(ByRef EventTarget As Integer)
        Dim DQ As String
        Dim Parm As String
        Dim DQData As String
        Dim Slash As Short
        Dim FileName As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim FileLibrary As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim StreamFileName As String
        Dim Folder As String

        ' A schedule date other than *CURRENT is submitted through SbmSched before the request
        ' itself.
        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If

        DQ = Left(mvarObjectName & Space(10), 10) & "EXECUT"
        SQConnection.DQFlush(DQ)
        ' The record is laid out as follows: job description name 1-10 and library 11-20,
        ' destination 21-93, file type 94-103, *YES 104-107 and max records 108-111. Mid
        ' assignment never grows the string, so each field is clipped to its slot.
        DQData = Space(112)
        If mvarASoutFileName = "" Then
            ' An empty output file name defaults to the object name, and that default stays set on
            ' the object.
            mvarASoutFileName = mvarObjectName
        End If
        StreamFileName = Replace(mvarASoutFileName, "'", "''")
        Folder = Replace(mvarASoutFolder, "'", "''")

        Parm = Me.ASoutJobDescription
        ' Splits "LIB/NAME": for "QGPL/MYJOBD", InStr gives 5 and Slash 4, so the library is
        ' "QGPL" and the name "MYJOBD". With no slash, Slash is -1 and the library becomes *N; a
        ' leading slash gives 0 and is handled the same way. The fixed-length strings pad or cut
        ' each part to 10.
        Slash = InStr(Parm, "/") - 1
        If Slash > 0 Then
            FileLibrary.Value = Mid(Parm, 1, Slash)
            FileName.Value = Mid(Parm, Slash + 2)
        Else
            FileLibrary.Value = "*N"
            FileName.Value = Parm
        End If

        Mid(DQData, 1, 10) = FileName.Value
        Mid(DQData, 11, 10) = FileLibrary.Value

        ' With a folder, type "D" is followed by the folder minus its first character in 60
        ' columns and the file name in 12. Otherwise, type "I" carries a path of up to 72
        ' characters, with relative names placed under /tmp/.
        If lenb(mvarASoutFolder) > 0 Then
            Mid(DQData, 21, 61) = "D" & Left(Mid(Folder, 2) & Space(60), 60)
            Mid(DQData, 82, 12) = Left(StreamFileName & Space(12), 12)
        Else
            If Left(StreamFileName, 1) <> "/" And Left(StreamFileName, 1) <> "\" Then
                StreamFileName = "/tmp/" & StreamFileName
            End If
            Mid(DQData, 21, 73) = "I" & Left(StreamFileName & Space(72), 72)
        End If

        If ObjectReturnType = ObjectTypeEnum.HostReport And mvarASoutFileType = "*SDF" Then
            Mid(DQData, 94, 10) = "*TEXT     "
        Else
            Mid(DQData, 94, 10) = ASoutFileTypeStr & Space(10)
        End If
        Mid(DQData, 104, 4) = "*YES"
        ' The text of the max-record count is clipped to four columns.
        Mid(DQData, 108, 4) = CStr(mvarMaxRecords)
        SQConnection.DQSndRcv("S", DQ, DQData, False)

        ' Host reports are submitted as SBMREPOR and everything else as SBMEXEC.
        If ObjectReturnType = ObjectTypeEnum.HostReport Then
            DQ = "SBMREPOR"
            SubmitAS400Request(DQ, EventTarget)
        Else
            DQ = "SBMEXEC"
            SubmitAS400Request(DQ, EventTarget)
        End If

    End Sub

    Private Sub SbmASOutTable(ByRef EventTarget As Integer)
        Dim DQ As String
        Dim Parm As String
        Dim DQData As String
        Dim Slash As Short
        Dim FileName As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim FileLibrary As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim awsfile As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim awslib As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)

        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If
        Try

            DQ = Left(mvarObjectName & Space(10), 10) & "EXECUT"
            SQConnection.DQFlush(DQ)
            DQData = Space(333)
            ' As in the document path, an empty table name becomes the object name and stays set.
            If mvarASoutTableName = "" Then
                mvarASoutTableName = mvarObjectName
            End If

            Parm = Me.ASoutJobDescription
            Slash = InStr(Parm, "/") - 1
            If Slash > 0 Then
                FileLibrary.Value = Mid(Parm, 1, Slash)
                FileName.Value = Mid(Parm, Slash + 2)
            Else
                FileLibrary.Value = "*N"
                FileName.Value = Parm
            End If
            Mid(DQData, 1, 10) = FileName.Value
            Mid(DQData, 11, 10) = FileLibrary.Value
            Mid(DQData, 21, 1) = "T" 'ASout Type
            Mid(DQData, 22, 4) = CStr(mvarMaxRecords)
            If mvarASoutReplaceTable Then
                Mid(DQData, 26, 4) = "*YES"
            Else
                Mid(DQData, 26, 4) = "*NO "
            End If
            If mvarASoutReplaceRecords Then
                Mid(DQData, 30, 8) = "*REPLACE"
            Else
                Mid(DQData, 30, 8) = "*ADD    "
            End If
            Mid(DQData, 38, 18) = mvarASoutDatabase & Space(18) 'RDB name
            If mvarASoutSchemaName.Length > 0 Then
                ' A schema, when given, is joined to the table with a dot; the 257 spaces blank
                ' the rest of the slot after a short name.
                Mid(DQData, 56, 257) = mvarASoutSchemaName & "." & mvarASoutTableName & Space(257)
            Else
                Mid(DQData, 56, 257) = mvarASoutTableName & Space(257)
            End If
            ' File and library are written only when a file name is set; otherwise those columns
            ' stay blank.
            If mvarASoutFileName.Length > 0 Then
                awsfile.Value = mvarASoutFileName
                Mid(DQData, 314, 10) = awsfile.Value & Space(10) 'a/S filename
                awslib.Value = mvarASoutLibraryName
                Mid(DQData, 324, 10) = awslib.Value & Space(10) 'a/S library
            End If
            SQConnection.DQSndRcv("S", DQ, DQData, False)
            DQ = "SBMEXEC"
            SubmitAS400Request(DQ, EventTarget)
        Catch ex As Exception
            DebugPrint("SEQUELobject_SbmASOutTable error: " & ex.Message.ToString, True)
        End Try
    End Sub

    Private Sub SbmASPrint(ByRef EventTarget As Integer)
        ' Objective: Submit AVANTI print request to ouput into PDF or RTF
        ' Parameters: EventTarget - Window Handle of the Target that wants to receive any Status events
        ' Returns: RaiseRequestComplete event with return status information
        '
        Dim DQ As String
        Dim Parm As String
        Dim DQData As String
        Dim Slash As Short
        Dim FileName As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim FileLibrary As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)

        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If

        ' Print options use the object's "PRINT " queue with a 75-character record.
        DQ = Left(mvarObjectName & Space(10), 10) & "PRINT "
        SQConnection.DQFlush(DQ)
        DQData = Space(75)

        Parm = Me.ASoutJobDescription
        Slash = InStr(Parm, "/") - 1
        If Slash > 0 Then
            FileLibrary.Value = Mid(Parm, 1, Slash)
            FileName.Value = Mid(Parm, Slash + 2)
        Else
            FileLibrary.Value = "*N"
            FileName.Value = Parm
        End If
        Mid(DQData, 1, 10) = FileName.Value 'Specifies name of the output printer file.
        Mid(DQData, 11, 10) = FileLibrary.Value ' Specifies the library in which the printer file is located.

        ' The output queue is split like the job description, with the library defaulting to *N.
        Parm = mvarASoutQueue
        Slash = InStr(Parm, "/") - 1
        If Slash > 0 Then
            FileLibrary.Value = Mid(Parm, 1, Slash)
            FileName.Value = Mid(Parm, Slash + 2)
        Else
            FileLibrary.Value = "*N"
            FileName.Value = Parm
        End If
        Mid(DQData, 21, 10) = FileName.Value 'Specifies the name of the output queue for the new spooled file.
        Mid(DQData, 31, 10) = FileLibrary.Value 'Specifies the library in which the output queue is located or the special value currently available *CURLIB.

        ' Page length, width and overflow line are zero-filled, and only the last three digits are
        ' kept: width 132 gives "132" and length 66 gives "066".
        Mid(DQData, 41, 3) = Right("000" & CStr(mvarAsprintPageLength), 3)
        Mid(DQData, 44, 3) = Right("000" & CStr(mvarAsprintPagewidth), 3)
        Mid(DQData, 47, 3) = Right("000" & CStr(mvarASprintOverflowLine), 3)
        Mid(DQData, 50, 1) = CStr(mvarASprintLinesPerInch)
        ' A value of 16 characters per inch is written as "16,7" or "16.7" to follow the
        ' comma-separator setting; other values are right-aligned in four columns.
        If mvarASprintChrsPerInch = 16 Then
            If Connections.CommaSeparator Then
                Mid(DQData, 51, 4) = "16,7"
            Else
                Mid(DQData, 51, 4) = "16.7"
            End If
        Else
            Mid(DQData, 51, 4) = Right("   " & CStr(mvarASprintChrsPerInch), 4)
        End If
        'Number of pages across which to format output for printing for a database or distributed database file.
        If mvarASprintSummary Then
            Mid(DQData, 55, 4) = "*YES"
        Else
            Mid(DQData, 55, 4) = "*NO "
        End If
        Mid(DQData, 59, 3) = Right("000" & CStr(mvarASoutRptCopies), 3)
        If mvarASoutRptHoldOnOutQueue Then
            Parm = "*YES"
        Else
            Parm = "*NO "
        End If
        Mid(DQData, 62, 4) = Parm
        If mvarASoutRptSaveAfterPrint Then
            Parm = "*YES"
        Else
            Parm = "*NO "
        End If
        Mid(DQData, 66, 4) = Parm

        'File Type: Specifies the formatted format of the spooled file. Valid values are: *SAME, *AFPDS, * DSCPDS, * HTML, * IPDS, * LINE, * LEPM * AFPDS, * PCL, * PDF, * PS, * TEXT, or *USERASCII
        Select Case mvarASoutFileType
            ' Only these four types pass through; any other value is sent as *SPL, and the
            ' trailing blank fills the five-column slot.
            Case "*HTML", "*TEXT", "*RTF", "*PDF"
                Parm = mvarASoutFileType & " "
            Case Else
                Parm = "*SPL "
        End Select
        Mid(DQData, 70, 5) = Parm

        SQConnection.DQSndRcv("S", DQ, DQData, False)
        ' SBMPRINT then submits the queued print request.
        DQ = "SBMPRINT"
        SubmitAS400Request(DQ, EventTarget)
    End Sub

    Private Sub SbmASOutFile(ByRef EventTarget As Integer)
        Dim DQ As String
        Dim Parm As String
        Dim Slash As Short
        Dim FileName As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim FileLibrary As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(10)
        Dim DQData As String
        Dim DQLen As Short
        Dim ParameterDescription(243) As Byte
        Dim CommandText(50) As Byte

        If SchedDate <> "*CURRENT" Then
            SbmSched()
        End If

        DQ = Left(mvarObjectName & Space(10), 10) & "EXECUT"
        SQConnection.DQFlush(DQ)
        DQData = Space(243)

        Parm = Me.ASoutJobDescription
        Slash = InStr(Parm, "/") - 1
        If Slash > 0 Then
            FileLibrary.Value = Mid(Parm, 1, Slash)
            FileName.Value = Mid(Parm, Slash + 2)
        Else
            FileLibrary.Value = "*N"
            FileName.Value = Parm
        End If
        Mid(DQData, 1, 10) = FileName.Value
        Mid(DQData, 11, 10) = FileLibrary.Value
        FileName.Value = mvarASoutFileName
        Mid(DQData, 21, 11) = "P" & FileName.Value
        FileName.Value = mvarASoutLibraryName
        Mid(DQData, 32, 10) = FileName.Value 'SBMASOUT 32,10,A,256,LIB, ;x
        FileName.Value = mvarASoutMemberName
        Mid(DQData, 42, 10) = FileName.Value 'SBMASOUT 42,10,C,1024,MBR, ;x
        FileName.Value = mvarASoutFormatName
        ' The fixed-length string pads to 10, so *ONLY is compared with its trailing blanks and
        ' then replaced by *N.
        If FileName.Value = "*ONLY     " Then
            FileName.Value = "*N"
        End If
        Mid(DQData, 52, 10) = FileName.Value 'SBMASOUT 52,10,B,512,RECFMT, ;x

        If mvarASoutReplaceRecords Then
            Mid(DQData, 62, 8) = "*REPLACE"
        Else
            Mid(DQData, 62, 8) = "*ADD    "
        End If

        Mid(DQData, 120, 5) = Left(mvarASoutKeyCount & Space(5), 5)

        If mvarASoutAllowNullFields Then
            Mid(DQData, 125, 4) = "*YES"
        Else
            Mid(DQData, 125, 4) = "*NO "
        End If

        Mid(DQData, 129, 4) = CStr(mvarMaxRecords)

        ' Only the first 140 bytes are sent, which covers every field through column 132.
        DQLen = 140
        ' The record is converted to EBCDIC bytes and sent in binary form, so the description can
        ' be placed as converted bytes.
        SQConnection.ConvertToEBCDICBytes(DQData, ParameterDescription, 0)
        SQConnection.ConvertToEBCDICBytes(Space(50), CommandText, 0)
        ' CommandText is filled with converted spaces and then the description is converted into
        ' the same buffer. Its first 50 bytes are copied to zero-based index 69, which is text
        ' column 70, filling columns 70-119.
        SQConnection.ConvertToEBCDICBytes(mvarASoutFileDescription, CommandText, 0)
        'Copy up to the first 50 bytes
        CopyMemory(ParameterDescription(69), CommandText(0), 50)
        'ParameterDescription 69 +50-1 => 118
        SQConnection.DQSndRcvBin("S", DQ, ParameterDescription, DQLen, False)

        ' The queued file request is submitted as SBMEXEC.
        DQ = "SBMEXEC"
        SubmitAS400Request(DQ, EventTarget)

    End Sub

End Class
