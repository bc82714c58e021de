' Reads, loads and creates host report definitions, and reads script definitions, by passing
' fixed-width parameter strings to host programs through the connection objects and decoding the
' buffers they return. GetReportDef fills the report's print, base-object and text fields from a
' returned EBCDIC buffer, or from connection defaults for a report still being created, and then
' mirrors the print settings into the output-side fields. LoadReportDB starts the host load
' program, polls a data queue for the outcome and reports it through the RequestComplete event.
' CreateReport and GetScriptD follow the same call-then-inspect-return pattern, and use CHKOBJ
' afterwards to mark objects read-only when another job owns them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports SequelParserInterop
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class SEQUELobject
    Inherits System.MarshalByRefObject

    ' *****************************************************************************
    ' Report Definition Parms
    ' *****************************************************************************

    Private Sub GetReportDef()

        ' Fills the report definition fields from the host for the current object, or from
        ' connection defaults when the report is unnamed or *CREATE. Values are decoded from fixed
        ' offsets in a 257-byte buffer, and each later block is read only when the trimmed
        ' returned data reaches far enough, so a short reply keeps the earlier values.
        Dim strParm As String
        Dim strParm1 As String
        Dim pwork As String
        Dim byData(256) As Byte
        ' Holds the library/name last loaded; as a Static local it survives between calls, so a
        ' repeat call for the same object returns at once without re-reading.
        Static fv As String

        With SQConnection
            On Error GoTo ErrorHandler


            ' An unnamed report is treated as a new one, so the defaults branch below is taken.
            If LenB(mvarReportName) = 0 Then ReportName = "*CREATE"

            strParm1 = String.Format("{0}/{1}", RTrim(mvarObjectLibrary), mvarObjectName)

            ' This early exit skips ExitProc, so the output-side copies keep whatever the previous
            ' load set.
            If fv = strParm1 Then Exit Sub 'Same Object?

            ' fv is not updated on this path, so a later call for a real object still reads it
            ' from the host.
            If mvarReportName = "*CREATE" Then GoTo SetDefaults

            fv = strParm1
            ' The command name is padded to 10 characters, followed by the qualified object name
            ' and 9 trailing blanks.
            strParm = "RTVRPTD   " & strParm1 & Space(9)
            With SQConnection
                .PgmParm = strParm
                .CallPgm("Missing")
                pwork = .PgmReturn
                ' A non-null eighth character in the return means the 9-character value starting
                ' there is captured.
                If Mid(pwork, 8, 1) > vbNullChar Then
                    mvarMrkValue = Mid(pwork, 8, 9)
                End If
                .GetPgmParmA(byData, 256)
            End With
            GoTo ReadParms
ErrorHandler:
            ' Any failure clears fv so the next call retries the host, and falls back to one copy
            ' with no hold and no save.
            strParm = Space(50) & "001*NO *NO "
            fv = ""
            mvarRptCopies = 1
            mvarRptHoldOnOutQueue = False
            mvarRptSaveAfterPrint = False
            GoTo ExitProc
ReadParms:

            ' Offsets are zero-based positions in byData: copies at 50-52, the hold flag at 53-56
            ' and the save flag at 57-60, each flag true only for the exact text *YES.
            mvarRptCopies = Val(.ConvertEBCDICarray(byData, 50, 3))
            mvarRptHoldOnOutQueue = (.ConvertEBCDICarray(byData, 53, 4) = "*YES")
            mvarRptSaveAfterPrint = (.ConvertEBCDICarray(byData, 57, 4) = "*YES")
            Dim iLen As Short
            ' Length of the trimmed data after offset 61, plus 62. For example, 100 significant
            ' characters give 162, which is below 163, so the form and database fields below are
            ' skipped.
            iLen = Len(RTrim(.ConvertEBCDICarray(byData, 61, 194))) + 62

            If iLen < 62 Then GoTo ExitProc
            strParm = .ConvertEBCDICarray(byData, 61, 20)
            ' A table already set by the caller is kept; a blank first character means the host
            ' returned no table.
            If (mvarTableName = "") And (Left(strParm, 1) <> " ") Then
                mvarTableName = RTrim(Left(strParm, 10)) 'Base object on file
                mvarTableLibrary = RTrim(Mid(strParm, 11, 10)) 'Base object on file
            End If
            strParm = .ConvertEBCDICarray(byData, 81, 30)
            ' Offsets 81-110 hold the view name, view library and base object type in 10-character
            ' slots.
            If mvarViewName = "" Then
                mvarViewName = RTrim(Left(strParm, 10)) 'Base object on file
                mvarViewLibrary = RTrim(Mid(strParm, 11, 10)) 'View library of base object on file
                ' A client report with no table whose view is SQLEXEC in QTEMP is run from SQL
                ' rather than from a view.
                If mvarObjectType = ObjectTypeEnum.ClientReport And String.IsNullOrEmpty(mvarTableName) And mvarViewName = "SQLEXEC" And mvarViewLibrary = "QTEMP" Then
                    mvarRunUsingSQL = True
                End If
            End If
            mvarBaseObjectType = RTrim(Mid(strParm, 21, 10))
            If iLen < 163 Then GoTo ExitProc
            mvarRptFooting = RTrim(.ConvertEBCDICarray(byData, 111, 30))
            mvarRptFormType = RTrim(.ConvertEBCDICarray(byData, 141, 10))
            mvarRptFormLength = .ConvertEBCDICarray(byData, 151, 3)
            mvarRptFormwidth = .ConvertEBCDICarray(byData, 154, 3)
            mvarRptFormOverFlow = .ConvertEBCDICarray(byData, 157, 3)
            mvarRptLPI = .ConvertEBCDICarray(byData, 160, 1)
            mvarRptCPI = .ConvertEBCDICarray(byData, 161, 2)
            ' With iLen exactly 163 the database field at offset 163 is absent, so the *SEQUEL
            ' default is used.
            If iLen < 164 Then
                DataBase = "*SEQUEL"
            Else
                DataBase = .ConvertEBCDICarray(byData, 163, 18)
            End If

            ' SQL text is built only for base objects other than the two SQLSCRV types, and only
            ' if none is held yet.
            If mvarBaseObjectType <> "SQLSCRV" And mvarBaseObjectType <> "SQLSCRVP" Then
                If LenB(mvarSQLstmt) = 0 Then

                    SetSQL()

                End If
                ' ********************************************************************
                ' * Set the report text for host reports. If the object text is
                ' * not blank, save it in the REPORTTEXT variable.
                ' ********************************************************************

            End If

            If LenB(mvarObjectRemarks) = 0 Then GetRemarks()

            strParm = String.Format("CHKOBJ {0}/{1} *USRSPC AUT(*CHANGE)", mvarReportLibrary, mvarReportName)

            mvarReportReadOnly = (SQConnection400.RunAS400Command(strParm) = 6013) 'Requested Resource Owned by Another job
            ' Report text comes from the first 50 bytes; when that is blank, the object text is
            ' used instead.
            mvarReportText = RTrim(.ConvertEBCDICarray(byData, 0, 50))
            If ReportText = "" And LenB(mvarObjectText) > 0 Then ReportText = mvarObjectText
            LoadExtendedText()
            GoTo ExitProc

SetDefaults:
            ' New reports take every print setting from the connection defaults and a blank
            ' footing; their text comes from the table, or else from the view.
            mvarRptFormType = .DftPrintFormType
            mvarRptFormLength = .DftFormLength
            mvarRptFormwidth = .DftFormWidth
            mvarRptFormOverFlow = .DftFormOverFlow
            mvarRptLPI = .DftLPI
            mvarRptCPI = .DftCPI
            mvarRptCopies = .DftPrintCopies
            mvarRptHoldOnOutQueue = .DftPrintHold
            mvarRptSaveAfterPrint = .DftPrintSave
            mvarRptFooting = ""
            If mvarTableText <> "" Then
                ReportText = mvarTableText
            Else
                ReportText = mvarViewText
            End If

ExitProc:
            ' Reached from every path except the same-object exit, so the output-side title,
            ' copies, hold and save values match what was just set.
            mvarASoutRptTitle = ReportText
            mvarASoutRptCopies = mvarRptCopies
            mvarASoutRptHoldOnOutQueue = mvarRptHoldOnOutQueue
            mvarASoutRptSaveAfterPrint = mvarRptSaveAfterPrint
        End With
    End Sub
    ' ************************************************************************************
    ' Load Host Report Into data base
    ' ************************************************************************************
    Friend Sub LoadReportDB(ByRef EventTarget As Integer)
        ' Runs the host report-load program for the current base object and waits up to 60 seconds
        ' for its reply on a data queue, then raises RequestComplete with the reply, the error
        ' text or "ERROR". A cancel request for EventTarget ends the wait with no event raised.
        Dim BufAddress As Integer
        On Error GoTo ErrorHandler
        Dim pgm As String
        Dim result As String
        Dim QuitTime As Date
        Dim retBuf(SQConnection.DQDataLength) As Byte
        Dim pRptViewNm As String
        Dim pRptView As String
        Dim pwork As String
        ' ********************************************************************
        ' * Assemble SQL for the statement
        ' ********************************************************************

        If RunUsingSQL And LenB(mvarTableName) = 0 Then
            AssembleSQL(mvarReportName, True, "")
            pRptView = Space(20)
        Else     'Standard REPORT
            VPConnector.DebugPrint("SEQUELobject_LoadReportDB GetViewDep", True)
            If (LenB(mvarViewName)) = 0 Then GetViewDep()

            If (LenB(mvarTableName) > 0) Then
                pRptView = Left(mvarTableName & Space(10), 10) & Left(mvarTableLibrary & Space(10), 10)
            ElseIf LenB(mvarScriptName) > 0 Then
                pRptView = Left(mvarScriptViewTempViewName & Space(10), 10) & Left("QTEMP" & Space(10), 10)
            Else
                pRptView = Left(mvarViewName & Space(10), 10) & Left(mvarViewLibrary & Space(10), 10)
            End If
            If Me.SEQUELvariables.count > 0 Then AssembleSetVar(mvarReportName)
        End If
        AssembleAttr(mvarReportName, False)

        mvarObjectType = ObjectTypeEnum.HostReport
        pgm = "DSNREPORT " & PadQName(mvarReportLibrary, mvarReportName) & pRptView
        ' Declared as Object so that, with Option Strict Off, its members are bound at run time.
        Dim pgmt As Object
        pgmt = SQConnection400
        With pgmt
            .PgmParm = pgm
            .CallPgm()
            pwork = .PgmReturn
            If Mid(pwork, 8, 1) > vbNullChar Then
                mvarMrkValue = "         "
                mvarMrkValue = Mid(pwork, 8, 9)
            End If
        End With

        ' ********************************************************************
        ' * Return messages to client indicating success / failure
        ' ********************************************************************

        pRptViewNm = Left(mvarReportName & Space(10), 10) & "LODRPT"
        QuitTime = DateTime.Now.AddSeconds(60)
        Dim k As Short
        ' BufAddress stays 0 until a reply arrives; DoEvents lets the UI and any cancel requests
        ' be processed between polls.
        Do While QuitTime > DateTime.Now And BufAddress = 0
            VPConnector.DebugPrint("SEQUELobject_LoadReportDB While QuitTime > Timer and lDQDLen = 0", True)
            System.Windows.Forms.Application.DoEvents()
            ' The cancel array is scanned from index 1; a match removes the entry and leaves
            ' without raising RequestComplete.
            For k = 1 To UBound(VPConnector.CancelEventArray)
                If VPConnector.CancelEventArray(k) = EventTarget Then
                    'Canceled call
                    VPConnector.RemoveFromCancelArray(EventTarget)
                    Exit Sub
                End If
            Next k

            SQConnection.DQSndRcvBin("R", pRptViewNm, retBuf, BufAddress, False)
        Loop
        If BufAddress > 0 Then
            Dim sDQData As String
            sDQData = pgmt.ConvertEBCDICarray(retBuf, 0, 10)
            VPConnector.DebugPrint(String.Format("SEQUELobject_LoadReportDB sDQData Result = {0}", sDQData), True)
            ' A reply starting with ERROR is passed back whole, using BufAddress as its length.
            If Left(sDQData, 5) = "ERROR" Then
                'call failed -- return error to client
                result = pgmt.ConvertEBCDICarray(retBuf, 0, BufAddress)
                RaiseEvent RequestComplete(RequestReturnCodes.ReportLoad, result, EventTarget)
            Else
                ParseRptDS(retBuf)
                ' Only the first successful load sets the member; later loads keep it and skip the
                ' lock and the data area.
                If (LenB(mvarRptMbr) = 0) Then
                    mvarRptMbr = RTrim(sDQData)
                    Dim sTmp As Short

                    pgmt.RunAS400Command(String.Format("ALCOBJ ((RPTCNDT *FILE *SHRUPD {0})) SCOPE(*JOB)", mvarRptMbr))
                    ' Builds a 20-character value, the queue name padded to 10 plus the
                    ' 10-character reply, which matches the *CHAR 20 size used if the data area
                    ' has to be created.
                    pwork = "VALUE('" & Left(pgmt.DQName & Space(10), 10) & sDQData & "')"

                    sTmp = pgmt.RunAS400Command(String.Format("CHGDTAARA QTEMP/SPAWNDS {0}", pwork))

                    ' A non-zero return from the change is treated as a missing area, so the area
                    ' is created with the same value.
                    If sTmp <> 0 Then
                        'The change failed.  Create the area
                        sTmp = pgmt.RunAS400Command(String.Format("CRTDTAARA QTEMP/SPAWNDS *CHAR 20 {0}", pwork))
                    End If
                End If
                RaiseEvent RequestComplete(RequestReturnCodes.ReportLoad, sDQData, EventTarget)
            End If
        Else
            'timed out -- return timeout error to client
            RaiseEvent RequestComplete(RequestReturnCodes.ReportLoad, "ERROR", EventTarget)
        End If
        pgmt = Nothing
        VPConnector.DebugPrint("SEQUELobject_LoadReportDB: done.", True)

        Exit Sub
' Any runtime error is logged and reported to the client as "ERROR" under the same return code.
ErrorHandler:
        VPConnector.DebugPrint(String.Format("SEQUELobject_LoadReportDB error: {0} {1}", Err.Number, Err.Description), True)
        RaiseEvent RequestComplete(RequestReturnCodes.ReportLoad, "ERROR", EventTarget)
    End Sub
    ''' <summary>
    ''' Creates the report definition on the host for the current base object and returns True only
    ''' when the host reports no error in the returned parameter; client reports first need a
    ''' license and a clean transfer. On success it also points script-based reports at the script,
    ''' stores remarks, checks the PDF overlay and saves extended text.
    ''' </summary>
    Public Function CreateReport(ByRef sLibrary As String, ByRef sReport As String) As Boolean
        Dim strParameter As String
        Dim pBuf As String

        ' *****************************************************************************
        ' All Defaults for Reports are set
        ' *****************************************************************************
        For Each var As SEQUELvariable In Me.SEQUELvariables
            ' Numeric variables with no value are given 0 before the definition is built;
            ' variables of other types are left as they are.
            If var.VariableValue Is Nothing Then
                Select Case var.VariableType
                    Case SEQUELvariable.ValidVariableTypes.Number
                        var.VariableValue = 0
                End Select
            End If
        Next

        ' *******************************************
        ' * Create the report definition
        ' ****************************************************
        ' * Assemble the parameters for the CL command
        ' ****************************************************
        CreateReportQEntries(sReport)
        ' Both command names are 10 characters long, so the qualified name always starts at the
        ' same position.
        Select Case mvarObjectType
            Case ObjectTypeEnum.HostReport
                strParameter = "CRTSQLRPT "


            Case ObjectTypeEnum.ClientReport
                If GetClientReportLicense("MISSING") = False Then
                    CreateReport = False
                    Exit Function
                End If
                CreateReportCXfer(sReport)
                ' A transfer error is cleared and the function returns its default value, False.
                If mvarErrComm.Length > 0 Then
                    mvarErrComm = ""
                    Exit Function
                End If
                strParameter = "CRTSQLRPTC"
        End Select


        strParameter = strParameter & PadQName(sLibrary, sReport)
        ' The base object is a 10-character name plus a 10-character library (*LIBL when the
        ' library-list flag is set), taken from the table, the script or the view; reports run
        ' from SQL send 20 blanks.
        If (LenB(mvarTableName) > 0) Then
            If mvarTableLibL Then
                strParameter = strParameter & Left(mvarTableName & Space(10), 10) & "*LIBL     "
            Else
                strParameter = strParameter _
                        & Left(mvarTableName & Space(10), 10) _
                        & Left(mvarTableLibrary & Space(10), 10)
            End If
        ElseIf LenB(mvarScriptName) > 0 Then
            strParameter = strParameter & Left(mvarScriptName & Space(10), 10) & Left(mvarScriptLibrary & Space(10), 10)
        ElseIf RunUsingSQL Then
            strParameter = strParameter & Space(20)
        Else
            If mvarViewLibL Then
                strParameter = strParameter _
                        & Left(mvarViewName & Space(10), 10) _
                        & "*LIBL     "
            Else
                strParameter = strParameter _
                        & Left(mvarViewName & Space(10), 10) _
                        & Left(mvarViewLibrary & Space(10), 10)
            End If
        End If

        Dim pagm As Object
        ' Starts as False so that any exit before the success path reports failure.
        CreateReport = False
        pagm = SQConnection400
        With pagm
            .PgmParm = strParameter
            .CallPgm()
            pBuf = .PgmReturn
            If Mid(pBuf, 8, 1) > vbNullChar Then
                mvarMrkValue = "         "
                mvarMrkValue = Mid(pBuf, 8, 9)
            End If
            pBuf = .GetPgmParm(35)
            Dim ft As String
            Dim bGoodValues As Boolean
            ' Characters 32-35 of the 35-character returned parameter must be blank for the create
            ' to count as successful.
            ft = Mid(pBuf, 32, 4)
            If ft <> "    " Then
                bGoodValues = False
            Else
                bGoodValues = True
            End If

            If bGoodValues = True Then
                ' Script-based reports are then changed to name the script as their view; a failed
                ' change is only logged and does not fail the create.
                If LenB(mvarScriptName) > 0 Then
                    pBuf = "CHGRPTD REPORT(" & sLibrary & "/" & sReport & ") "
                    pBuf = pBuf & "VIEW(" & mvarScriptLibrary & "/" & mvarScriptName & ") "
                    If Me.SEQUELconnection.RunAS400Command(pBuf, False) <> 0 Then
                        VPConnector.DebugPrint("Error in CreateReport command: " & pBuf, True)
                    End If
                End If

                mvarReportReadOnly = False

                If LenB(mvarObjectRemarks) > 0 Then
                    Dim oTmp As String
                    oTmp = mvarObjectRemarks
                    oTmp = QuoteDouble(oTmp)
                    ' The versions are compared as strings, character by character, so both must
                    ' share the same fixed-width dotted format. Hosts above this version take
                    ' remarks as a *REMARKS entry; others take them as a plain value.
                    If SQConnection.SEQUELVersion > "08.04.000043" Then
                        'output a REMARKS array entry to the ONAME()
                        'second parm location
                        pBuf = String.Format("CHGSQLOBJI OBJ({0}/{1}) OBJINF((*REMARKS '", sLibrary, sReport)
                        pBuf = pBuf & oTmp & "'))"
                    Else
                        pBuf = String.Format("CHGSQLOBJI OBJ({0}/{1}) OBJINF('", sLibrary, sReport)
                        pBuf = pBuf & oTmp & "')"
                    End If
                    pagm.RunAS400Command(pBuf)
                End If
                checkPDFoverlay(sLibrary, sReport)
                SaveExtendedText(ObjectText, sLibrary, sReport)
                CreateReport = True
            End If
        End With
        pagm = Nothing
    End Function

    ' ************************************************************************************
    ' Get information about script 5D
    ' ************************************************************************************
    Private Sub GetScriptD()
        ' Reads a script's definition from the host, records the host's default date and time
        ' formats, loads view parameters when lines are returned, and flags the script read-only
        ' when CHKOBJ returns 6013. The method is skipped only when both the object library and
        ' the object name are empty.
        If String.IsNullOrEmpty(mvarObjectLibrary) And String.IsNullOrEmpty(mvarObjectName) Then
            Exit Sub
        End If
        Dim pgm As String
        Dim pBuf As String
        Dim pwork As String
        Dim iDQDLen As Short

        pgm = "SCRIPTDEF " & PadQName(mvarScriptLibrary, mvarScriptName)
        Dim pagm As Object
        pagm = SQConnection400
        With pagm
            .PgmParm = pgm
            .CallPgm()
            pBuf = .PgmReturn
            If Mid(pBuf, 8, 1) > vbNullChar Then mvarMrkValue = Mid(pBuf, 8, 9)

            ' Three characters from position 17 equal to RTR signal a host failure; the user is
            ' told and the method stops before any defaults are copied.
            If Mid(pBuf, 17, 1) <> " " Then
                pwork = "   "
                pwork = Mid(pBuf, 17, 3)
                If pwork = "RTR" Then
                    safeMsgBox("Error getting script def. See joblog", MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                    Exit Sub
                End If
            End If
            ExecDateFmtA = .DftDateFmt
            ExecDateSepA = .DftDateSep
            ExecTimeFmtA = .DftTimeFmt
            ExecTimeSepA = .DftTimeSep
        End With
        ' Characters 11-15 of the 65-character parameter hold the returned line count; zero means
        ' there are no view attributes to load.
        pBuf = SQConnection.GetPgmParm(65)
        pagm = Nothing
        iDQDLen = Mid(pBuf, 11, 5) ' Line count returned

        If iDQDLen > 0 Then 'The reload returned data.  Get the attributes
            GetViewParms(iDQDLen)
        End If

        If LenB(mvarObjectRemarks) = 0 Then
            GetRemarks()
        End If
        pgm = String.Format("CHKOBJ {0}/{1} *USRSPC AUT(*CHANGE)", mvarScriptLibrary, mvarScriptName)
        Dim temp As Object
        temp = SQConnection400.RunAS400Command(pgm)
        mvarScriptReadOnly = (temp = 6013) 'Requested Resource Owned by Another job
    End Sub
End Class
