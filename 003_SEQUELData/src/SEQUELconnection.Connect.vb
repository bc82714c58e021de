' Opens, recovers and closes one host session, and converts text between UTF-16 and the host code
' page. Connect builds the session in stages: the ADO connection, a cwbCO system handle with
' sign-on and three service connections, a remote-command system, the two cwbNL converters, then
' job setup commands, the data queue, the router program name and user defaults. Any failing stage
' jumps to a shared tail that reports the error, calls Disconnect and raises. The conversion
' methods depend on the converter handles Connect creates, and ConnectRecovery calls Connect again
' before retrying a request. DisconnectDelete releases the handles Connect filled and zeroes them
' so the next Connect rebuilds them.
Imports SEQUEL.Data.Ado

Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject
    ' Primary system handle

    ' Output data queue

    ' Converters

    ' Product library


    Public Sub ConvertToEBCDICBytes(sourceBuffer As String, ByRef targetBuffer As Byte(), Optional ByRef requiredLen As Integer = 0)
        ' Empty or Nothing input leaves targetBuffer unchanged and returns without calling the
        ' converter.
        If String.IsNullOrEmpty(sourceBuffer) Then
            Exit Sub
        End If
        Dim ilen As Integer
        Dim oChanged As Integer
        Dim joberrMsg As String
        ' Overlong input is cut to one character less than the target's byte length and logged.
        ' Conversion then continues with the shortened text rather than failing.
        If sourceBuffer.Length > targetBuffer.Length Then
            sourceBuffer = Left(sourceBuffer, targetBuffer.Length - 1)
            joberrMsg = "!!!!!!!!!!!!!  --------    ConvertToEBCDICBytes - source string is too long for target buffer."
            DebugPrint(joberrMsg, True)
            DebugPrint(sourceBuffer, True)
        End If
        ' LenB is the UTF-16 byte count, two bytes per character, so "ABC" gives 6. The same
        ' number is passed as both source and target length.
        ilen = LenB(sourceBuffer)
        Dim unicodeBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(sourceBuffer)
        Dim targetLen As Integer = ilen
        ' The converter reads from the first UTF-16 byte and writes from the first target byte.
        ' requiredLen is handed to the call by reference, so the caller's variable is exposed to
        ' it.
        rc = cwbNL_Convert(hNLAtoEConverter, ilen, targetLen, unicodeBytes(0), targetBuffer(0), 0, oChanged, requiredLen, Connections.errorHandle)
        ' Return codes 0 and 111 both count as success; any other code is reported, shown and
        ' raised with rc as the error number.
        If rc = 0 Or rc = 111 Then
            Exit Sub
        Else
            joberrMsg = String.Format("ASCII to EBCDIC Client access API cwbNL_ConvertCodePages failed. Convert string was {0}", Left(sourceBuffer, ilen))
            Connections.GetError(joberrMsg, rc)
            safeMsgBox(joberrMsg, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Err.Raise(rc, , "Unable to translate data.")
        End If
    End Sub
    ''' <summary>
    ''' sourceBuffer is the first byte of the caller's host data, taken by reference as the start of
    ''' the source.
    ''' </summary>
    Public Function ConvertEBCDICToString(ByRef sourceBuffer As Byte, ByRef sourceLength As Integer) As String
        ' Two output bytes are allowed per host byte. For example, 10 source bytes give a 20-byte
        ' buffer, which decodes to 10 UTF-16 characters.
        Dim targetLen As Integer = sourceLength * 2
        Dim targetBuffer As Byte() = New Byte(targetLen - 1) {}
        Try
            rc = cwbNL_Convert(hNLEtoAConverter, sourceLength, targetLen, sourceBuffer, targetBuffer(0), 0, 0, 0, Connections.errorHandle)
            ' The whole buffer is decoded, so any output bytes the converter left as zero become
            ' NUL characters in the result.
            Return System.Text.Encoding.Unicode.GetString(targetBuffer)
        Catch ex As Exception
            ' After a logged exception the function reaches its end without a Return, so the
            ' result is Nothing.
            DebugPrint("SEQUELconnection_ConvertEBCDICToString error: " & ex.ToString, True)
        End Try

    End Function
    ''' <summary>
    ''' Works like ConvertEBCDICToString, but the conversion starts at sourceBuffer(index) inside an
    ''' array.
    ''' </summary>
    Public Function ConvertEBCDICarray(ByRef sourceBuffer As Byte(), index As Integer, sourceLength As Integer) As String
        Dim targetLen As Integer = sourceLength * 2
        Dim targetBuffer As Byte() = New Byte(targetLen - 1) {}
        Try
            rc = cwbNL_Convert(hNLEtoAConverter, sourceLength, targetLen, sourceBuffer(index), targetBuffer(0), 0, 0, 0, Connections.errorHandle)
        Catch ex As Exception

        End Try

        ' This runs even when the convert call threw, in which case the zero-filled buffer decodes
        ' to sourceLength NUL characters.
        Return System.Text.Encoding.Unicode.GetString(targetBuffer)
    End Function

    ''' <summary>
    ''' Each pass of the outer loop is one connection attempt. It exits to lbl3 on success, to lbl12
    ''' on CWB4000, or when the user answers anything other than Retry.
    ''' </summary>
    Protected Sub Connect()
        Dim ret As Integer
        Dim apiResult As Integer
        Dim errstr As String
        Dim iniInfo As cIni
        Dim sEmail As String
        Dim sCCSID As String

        DebugPrint("SEQUELconnection_Connect " & sCurrentSystem, True)

        Do

            On Error Resume Next
            ' Errors here are ignored. A result of 4 means Kerberos, so the ADO connection is
            ' deferred until after sign-on.
            ret = GetClientAccessSignonMode(sCurrentSystem)
            ' The inner loop runs a second time only after credentials have been loaded from the
            ' host list file.
            Do
                errstr = ""
                On Error Resume Next
                If ret <> 4 Then
                    DebugPrint("Start ADO connection", True)
                    Err.Clear()
                    StartAdoConnection()
                    If Err.Number <> 0 Then errstr = Err.Description
                End If
                ' An empty errstr means ADO started, or was skipped for Kerberos, so the cwbCO
                ' system handle is created next.
                If String.IsNullOrEmpty(errstr) Then
                    DebugPrint("SEQUEL_Data: Connect cbwCO_CreateSystem", True)

                    rc = cwbCO_CreateSystem(sCurrentSystem, hCOSystemHandle)
                    DebugPrint("cwbCO_CreateSystem(" & sCurrentSystem & ", " & hCOSystemHandle & ")" & " - rc = " & rc, True)
                    ' This message is set before rc is tested, so every later failure message is
                    ' appended after it.
                    errstr = "Unable To start a session With " & sCurrentSystem & ". "
                    If rc = 0 Then
                        Dim x As Integer = Me.ADOConnection2.State
                        ' sCCSID receives the ADO connection's user ID. It is set on the system
                        ' handle here and later passed to GALRINORInit.
                        sCCSID = mvarADOConnection2.UserID
                        apiResult = cwbCO_SetUserIDEx(hCOSystemHandle, sCCSID)
                        apiResult = cwbCO_SetPromptMode(hCOSystemHandle, 0)
                    Else
                        DebugPrint("cwbCO_CreateSystem Failed", True)
                    End If
                    ' The jump is taken whatever rc is; at lbl2 a nonzero rc skips sign-on and
                    ' service connections and goes straight to the error report.
                    GoTo lbl2
                End If
                If Left(errstr, 7) = "CWB4000" Then
                    GoTo lbl12
                Else
                    ' The host list file is consulted only when no user ID is held yet and the ADO
                    ' error begins with one of the three listed codes.
                    If mvarUID = vbNullString And (Left(errstr, 9) = "CWBSY1040" Or Left(errstr, 9) = "CWBSY1006" Or Left(errstr, 9) = "CWBSY0002") Then
                        iniInfo = New cIni()
                        With iniInfo
                            .FileName = GetHostList()
                            If .FileName <> "ERR" Then
                                .ReadValue(sCurrentSystem, "User", mvarUID)
                                .ReadValue(sCurrentSystem, "Password", mvarPWD)
                                If mvarUID <> vbNullString Then
                                    DebugPrint($"UserID '{mvarUID}' retrieved from HostList.ini", True)
                                Else
                                    ' If no user ID is found, or the file is unavailable, the
                                    ' inner loop ends and the credentials message below is used.
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        End With
                    Else
                        GoTo lbl0
                    End If
                End If
            Loop
            errstr = errstr & vbCr & "Unable to logon to " & sCurrentSystem & " because credentials are unavailable." & vbCr & "ViewPoint could not find a useable user/password value in HostList.ini"
            ' rc is forced to 5 so the tests after lbl2 take the failure path.
            rc = 5
            If Not iniInfo Is Nothing Then iniInfo = Nothing
            GoTo lbl2
lbl0:
            errstr = errstr & vbCr & "Unable to connect to " & sCurrentSystem & " using the System i Access OLE/DB provider." & vbCr & "Verify it is properly installed and the *DATABASE server is started."
            rc = 5
lbl2:
            If rc = 0 Then
                ' Explicit credentials are applied with prompting turned off only when both user
                ' ID and password are non-empty.
                If LenB(mvarUID) > 0 And LenB(mvarPWD) > 0 Then
                    apiResult = cwbCO_SetPromptMode(hCOSystemHandle, CWBCO_PROMPT_NEVER)
                    apiResult = cwbCO_SetUserIDEx(hCOSystemHandle, mvarUID)
                    apiResult = cwbCO_SetPassword(hCOSystemHandle, mvarPWD)
                End If
                rc = cwbCO_Signon(hCOSystemHandle, Connections.errorHandle)
                If rc <> 0 Then
                    DebugPrint("cwbCO_Signon(" & hCOSystemHandle & ", connections.errorHandle), user:" & sCCSID & " - rc = " & rc, True)
                    errstr = errstr & vbCr & "Unable to connect to " & sCurrentSystem & " signon service."
                End If
            End If
            ' The remote command, data queue and DDM services are connected in that order, each
            ' only if the previous one succeeded, and each failure adds its own line to errstr.
            If rc = 0 Then
                rc = cwbCO_Connect(hCOSystemHandle, CWBCO_SERVICE_REMOTECMD, Connections.errorHandle)
                If rc <> 0 Then
                    DebugPrint("cwbCO_Connect(" & hCOSystemHandle & ", CWBCO_SERVICE_REMOTECMD, Connections.errorHandle) - rc = " & rc, True)
                    errstr = errstr & vbCr & "Unable to connect to " & sCurrentSystem & " remote command service."
                Else
                    rc = cwbCO_Connect(hCOSystemHandle, CWBCO_SERVICE_DATAQUEUES, Connections.errorHandle)
                    If rc <> 0 Then
                        DebugPrint("cwbCO_Connect(" & hCOSystemHandle & ", CWBCO_SERVICES_DATAQUEUES, Connections.errorHandle) - rc = " & rc, True)
                        errstr = errstr & vbCr & "Unable to connect to " & sCurrentSystem & " data queue service."
                    Else
                        rc = cwbCO_Connect(hCOSystemHandle, CWBCO_SERVICE_DDM, Connections.errorHandle)
                        If rc <> 0 Then
                            DebugPrint("cwbCO_Connect(" & hCOSystemHandle & ", CWBCO_SERVICE_DDM, Connections.errorHandle) - rc = " & rc, True)
                            errstr = errstr & vbCr & "Unable to connect to " & sCurrentSystem & " DDM/DRDA service."
                        End If
                    End If
                End If
            End If
            If rc <> 0 Then
                errstr = errstr & vbCr & vbCr & "You need to verify that these System i host servers have been started on " & sCurrentSystem & ":" & vbCr
                errstr = errstr & "    *SIGNON  " & vbTab & "Sign-on server)" & vbCr
                errstr = errstr & "    *SVRMAP  " & vbTab & "Port mapping server)" & vbCr
                errstr = errstr & "    *CENTRAL " & vbTab & "Central server)" & vbCr
                errstr = errstr & "    *RMTCMD  " & vbTab & "Remote command server)" & vbCr
                errstr = errstr & "    *DTAQ    " & vbTab & "Data queue server)" & vbCr
                errstr = errstr & "    *DATABASE" & vbTab & "Database server)" & vbCr
                errstr = errstr & "    *DDM     " & vbTab & "TCP/IP DDM server)" & vbCr
                errstr = errstr & "For more information, see the Appendix of the ViewPoint User Guide." & vbCr

                ' Return code 9999 skips the cwb error lookup, so only the accumulated text is
                ' shown.
                If rc <> 9999 Then
                    errstr = errstr & vbCr & "Client Access Connection API failed."
                    Connections.GetError(errstr, rc)
                End If
                ' rc is overwritten with the button pressed, and only Retry starts another pass of
                ' the outer loop.
                rc = safeMsgBox(errstr, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                If rc <> MsgBoxResult.Retry Then Exit Do
            Else
                GoTo lbl3
            End If
        Loop
        ' After the loop, Cancel or a zero rc leads to teardown. Any other non-Retry answer falls
        ' through to lbl3.
        If rc = MsgBoxResult.Cancel Or rc = 0 Then GoTo lbl12
lbl3:
        ' A StartSysEx failure is only logged, and setup continues.
        rc = cwbRC_StartSysEx(hCOSystemHandle, hRCSystemHandle)
        If rc <> 0 Then
            DebugPrint("Connect error: " & sCurrentSystem & ": cwbRC_StartSysEx(" & hCOSystemHandle & ", hRCSystemHandle) - rc = " & rc, True)
        Else
            DebugPrint("Successfully connected to system " & sCurrentSystem & " and all services.", True)
        End If
        ' Converters are created only while the A-to-E handle is zero, so a reconnect keeps the
        ' existing pair.
        If hNLAtoEConverter = 0 Then
            rc = cwbRC_GetClientCCSID(hRCSystemHandle, mvarClientCCSID)
            If rc <> 0 Then
                Select Case rc
                    Case 4014
                        errstr = "Connect error: cwbRC_GetClientCCSID failed. RC=" & rc & " invalid pointer."
                    Case 6000
                        errstr = "Connect error: cwbRC_GetClientCCSID failed. RC=" & rc & " invalid system handle."
                    Case Else
                        errstr = "Connect error: cwbRC_GetClientCCSID failed. RC=" & rc & "."
                End Select
                GoTo lbl8
            End If
            rc = cwbRC_GetHostCCSID(hRCSystemHandle, mvarHostCCSID)
            If rc <> 0 Then
                errstr = "Connect error: cwbRC_GetHostCCSID failed. RC=" & rc & "."
                GoTo lbl8
            End If

            Dim ilen As Integer = 1
            ' The Unicode-to-host converter is built first, and the reverse converter only if that
            ' call succeeded.
            rc = cwbNL_CreateConverter(CWBNL_CP_CLIENT_UNICODE, mvarHostCCSID, hNLAtoEConverter, Connections.errorHandle, ilen, 0, 0)
            If rc = 0 Then
                rc = cwbNL_CreateConverter(mvarHostCCSID, CWBNL_CP_CLIENT_UNICODE, hNLEtoAConverter, Connections.errorHandle, ilen, 0, 0)
            End If
            If rc <> 0 Then
                errstr = "Connect error: cwbNL_CreateConverter failed. RC=" & rc & "."
                GoTo lbl8
            End If
            mvarUserLCID = CyvoTec.GetUserDefaultLCID()
            mvarSystemLCID = CyvoTec.GetSystemDefaultLCID()
            DebugPrint("Connect: Successfully created converters between clientCCSID " & mvarClientCCSID & " and hostCCSID " & mvarHostCCSID & ". User Locale=" & mvarUserLCID & " System Locale=" & mvarSystemLCID, True)
        End If


        errstr = ""
        If ret = 4 Then '4 = cwbCO_RUN_MODE_KRB5
            DebugPrint("Start ADO connection - Kerberos", True)
            ' For Kerberos sign-on the ADO connection is opened here, after the cwbCO sign-on has
            ' completed.
            StartAdoConnection()
        End If

        mvarDBMSVersion = mvarADOConnection2.DBMSVersion
        DebugPrint("SEQUELconnection_Connect: OS/400 Version: " & mvarDBMSVersion, True)


        ' A failure in GetProdLib goes straight to teardown with no message, while GetEmail
        ' failures are reported first through lbl8.
        On Error GoTo lbl12
        GetProdLib(sProdLib)
        DebugPrint("SEQUELconnection_Connect: Product Library: " & sProdLib, True)

        On Error GoTo lbl8
        GetEmail(sEmail)
        DebugPrint("SEQUELconnection_Connect: Email: " & sEmail, True)

        SetInitialLibraryList(sCurrentSystem)

        ' The returned string picks the exit path: "Exit" reports and shows errstr, "Exit1" only
        ' shows it, "Exit2" only tears down, and any other value continues. errstr comes back
        ' filled by the call and is checked further down.
        Select Case GALRINORInit(errstr, sCCSID, sProdLib, sEmail)
            Case "Exit"
                GoTo lbl8
            Case "Exit1"
                GoTo lbl10
            Case "Exit2"
                GoTo lbl12
        End Select

        mvarmultiPlatformCapable = False
        mvarSyntaxEnabled = False
        ' These are plain string comparisons, so they only work for zero-padded fixed-width
        ' versions. For example, "07.04" >= "05.02" is true because '7' sorts after '5'.
        If Left(mvarDBMSVersion, 5) >= "05.02" Then
            If SEQUELVersion > "08.04.000364" Then mvarmultiPlatformCapable = True
            If SEQUELVersion > "10.00.000000" Then mvarSyntaxEnabled = True
        End If
        ' The product library is added only when it does not appear in errstr as GALRINORInit left it.
        ' The match is case-sensitive.
        If InStr(1, errstr, sProdLib, CompareMethod.Binary) = 0 Then
            errstr = "ADDLIBLE " & sProdLib
            rc = RunAS400Command(errstr, False)
        End If

        ' A comma separator selects DECFMT(J) with a leading zero or DECFMT(I) without one;
        ' otherwise *BLANK is used. The PC date format and separator are appended to the same
        ' command.
        If Connections.CommaSeparator Then
            If Connections.LeadingZero Then
                errstr = "CHGJOB DECFMT(J)"
            Else
                errstr = "CHGJOB DECFMT(I)"
            End If
        Else
            errstr = "CHGJOB DECFMT(*BLANK)"
        End If
        errstr = errstr & " DATFMT(" & Connections.PCDateFormat & ") DATSEP('" & Connections.PCDateSep & "')"
        RunAS400Command(errstr, False)
        ' The format and separator sent to the job are recorded here even though the return code
        ' of the CHGJOB call is not checked.
        JobDateFmtA = Connections.PCDateFormat
        JobDateSepA = Connections.PCDateSep
        ' The data queue objects are created only when none exist; DisconnectDelete zeroes them so
        ' a later Connect recreates them.
        If hDQData = 0 Then
            hDQData = cwbDQ_CreateData()
            If hDQData = 0 Then
                ' rc is set to 0 here, so the error raised at the end uses vbObjectError with
                ' nothing added.
                rc = 0
                errstr = "Client access API cwbDQ_CreateData failed."
                GoTo lbl8
            End If
            rc = cwbDQ_OpenEx(hCOSystemHandle, sDQName, sDQLibr, hDQHandle, Connections.errorHandle)
            If rc <> 0 Then
                errstr = "Client access API cwbDQ_Open failed." & vbCr & "Verify that the System i Data Queue host server has been started." & vbCr
                GoTo lbl8
            End If
        End If


        ' The program handle is pointed at VPTROUTER, which ConnectRecovery later calls through
        ' cwbRC_CallPgm.
        rc = cwbRC_SetPgmName(hRCProgramHandle, "VPTROUTER")
        If rc = 0 Then
        Else
            errstr = "Client access API cwbRC_SetPgmName failed" & vbCrLf & "trying to locate program VPTROUTER."
            GoTo lbl8
        End If

        On Error GoTo lbl10
        ' errstr is set before GetUserDft so that an error raised there reaches lbl10 and shows
        ' this text without a cwb lookup.
        errstr = "Unable to retrieve user default values." & vbCrLf & "Check System i joblog for more information."

        GetUserDft()
        ' From here on, errors propagate to the caller instead of jumping to the teardown labels.
        On Error GoTo 0
        ' The result is read as fixed columns. Columns 21–26 are kept as the job number, 27–32 are
        ' logged as JobDate, 33–44 as the date and time, and 55–64 as the current user.
        errstr = GetSpecialValues()
        DebugPrint("OS/400 Job: " &
            Mid(errstr, 45, 10) &
            Mid(errstr, 21, 6) & "/" &
            Trim(Mid(errstr, 11, 10)) & "/" &
            Trim(Mid(errstr, 1, 10)) & "   Current User: " &
            Trim(Mid(errstr, 55, 10)), True)
        DebugPrint("Date/Time:  " &
            Mid(errstr, 33, 6) & " " &
            Mid(errstr, 39, 6) & "  JobDate:" & Mid(errstr, 27, 6), True)
        mvarJobNbr = Mid(errstr, 21, 6)
        DebugPrint("SEQUEL Host " & Trim(UserDefault.HostFileLib) & "," & Trim(UserDefault.HostFileName) & "," & Trim(UserDefault.HostFileMbr), True)

        ' The alias is created only when the member name is not ten blanks.
        If UserDefault.HostFileMbr <> Space(10) Then
            CreateADOAlias("QTEMP.SEQUELHOST", UserDefault.HostFileName, UserDefault.HostFileLib, UserDefault.HostFileMbr)
        End If


        errstr = "OVRDBF OPTFILE TOFILE(" &
            Trim(UserDefault.CHDOpL) & "/" &
            Trim(UserDefault.CHDOpF) & ") MBR(" &
            modCommon.Ucase400(Trim(UserDefault.CHDOpM)) &
            ") SECURE(*YES) OVRSCOPE(*JOB)"
        rc = RunAS400Command(errstr, False)
        ' A failed override only beeps and warns; the session stays connected.
        If rc <> 0 Then
            Beep()
            errstr = errstr & vbCr & "Override database function failed trying to override option file during initialization." & vbCrLf & "Check System i joblog for more information."
            safeMsgBox(errstr, MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, Enum_msgType.WarningMsg)
        End If

        On Error Resume Next
        If ShowTrayIcon Then
        End If
        StartKeepAlive()
        Exit Sub
' Failure labels fall through in order: lbl8 adds the cwb error details, lbl10 shows errstr if it
' is not empty, and lbl12 disconnects and raises vbObjectError plus rc.
lbl8:
        Connections.GetError(errstr, rc)
lbl10:
        If Len(errstr) > 0 Then
            safeMsgBox(errstr, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
        End If
lbl12:

        Disconnect()

        On Error GoTo 0

        Err.Raise(vbObjectError + rc, , "Unable to initialize session.")

    End Sub
    ''' <summary>
    ''' Trailing blanks are trimmed from library, file and member. For example, library "MYLIB
    ''' ", file "HOST      " and member "M1" give CREATE ALIAS QTEMP.SEQUELHOST FOR MYLIB.HOST(M1).
    ''' A member of *FIRST adds no parenthesised part.
    ''' </summary>
    Private Sub CreateADOAlias(ByRef AliasName As String, ByRef FileName As String, ByRef FileLibrary As String, ByRef FileMember As String)

        Dim ADOCMD As New Command()
        ADOCMD.ActiveConnection = ADOConnection2
        ADOCMD.CommandText = String.Format("CREATE ALIAS {0} FOR {1}.{2}", AliasName, RTrim(FileLibrary), RTrim(FileName))
        If RTrim(FileMember) <> "*FIRST" Then
            ADOCMD.CommandText &= "(" & RTrim(FileMember) & ")"
        End If
        ADOCMD.Execute()

    End Sub

    Private Function ConnectRecovery(Optional ByRef sCmd As String = "") As Short
        If ShowTrayIcon Then
        End If
        ' When the flag is set, the function returns 0 without prompting.
        If skipConnectRecovery Then Exit Function

        Dim sErr As String
        Dim rc1, rc2 As Short

        Do
            sErr = "The connection to system " & sCurrentSystem & " has been lost. The host job may have been cancelled. Recovery may be possible."
            sErr = sErr & vbCrLf & vbCrLf & "If your session has been inactive for a long time the connection may have timed out. You can enable the Keep Alive feature in ViewPoint options to prevent this in the future." & vbCrLf
            sErr = sErr & vbCrLf & "Press Retry to attempt to reconnect to " & sCurrentSystem & " and then retry the failed request. "
            sErr = sErr & vbCrLf & "Press Ignore to attempt to reconnect but ignore the most recent request."
            sErr = sErr & vbCrLf & "Press Abort to terminate ViewPoint." & vbCrLf

            rc2 = safeMsgBox(sErr, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, Enum_msgType.ErrorMsg)

            If rc2 = MsgBoxResult.Retry Or rc2 = MsgBoxResult.Ignore Then
                'reconnect
                If String.IsNullOrEmpty(sCmd) Then
                    ' With no command given, the current program parameter is saved in sErr before
                    ' Connect runs. This works because sErr is rebuilt only at the top of the next
                    ' pass.
                    sErr = GetPgmParm(512)
                End If
                Connect()
                If rc2 = MsgBoxResult.Retry Then
                    Dim lockTaken As Boolean = False
                    Try
                        Dim LocaltimeStart As DateTime
                        LocaltimeStart = Now
                        ' The lock is polled every millisecond while window messages keep being
                        ' pumped, and the wait gives up with an exception once DateDiff reports
                        ' more than two minutes.
                        While Not System.Threading.Monitor.TryEnter(_callPrmLock)
                            If DateDiff(DateInterval.Minute, LocaltimeStart, Now) > 2 Then
                                Throw New Exception("Call program timeout")
                            End If

                            System.Threading.Thread.Sleep(1)
                            System.Windows.Forms.Application.DoEvents()
                        End While
                        lockTaken = True
                        If String.IsNullOrEmpty(sCmd) Then
                            ' The saved parameter is restored before the router program is called
                            ' again under the lock.
                            PgmParm = sErr
                            rc1 = cwbRC_CallPgm(hRCSystemHandle, hRCProgramHandle, Connections.errorHandle)
                        Else
                            rc1 = cwbRC_RunCmd(hRCSystemHandle, sCmd, Connections.errorHandle)
                        End If
                    Finally
                        Try
                            If lockTaken Then System.Threading.Monitor.Exit(_callPrmLock)
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show("Error exiting thread in: ConnectRecovery")
                        End Try
                    End Try
                Else
                    If String.IsNullOrEmpty(sCmd) Then
                        ' Ignore reconnects without resending anything and returns 6015 for a
                        ' program call or 6013 for a command.
                        rc1 = 6015
                    Else
                        rc1 = 6013
                    End If

                End If
            Else
                ' Abort returns 4019. The loop repeats only when a retried call itself returned
                ' 4019.
                rc1 = 4019
            End If
        Loop Until rc1 <> 4019 Or rc2 = 3 Or rc2 = 0
        Return rc1
    End Function

    ''' <summary>
    ''' Handles are released from the data queue through the program to the system handles, and each
    ''' is zeroed so a second call does nothing.
    ''' </summary>
    Protected Sub DisconnectDelete()

        If hDQData <> 0 Then
            rc = cwbDQ_DeleteData(hDQData)
            hDQData = 0
        End If
        If hDQHandle <> 0 Then
            rc = cwbDQ_Close(hDQHandle)
            hDQHandle = 0
        End If
        If hRCProgramHandle <> 0 Then
            ' Before deleting the program handle, it is renamed to VPTTERM and called.
            ' skipConnectRecovery is set first, so ConnectRecovery returns at once if that call
            ' reaches it.
            rc = cwbRC_SetPgmName(hRCProgramHandle, "VPTTERM")
            If rc = 0 Then
                skipConnectRecovery = True
                CallPgm("Missing")
            End If
            rc = cwbRC_DeletePgm(hRCProgramHandle)
            hRCProgramHandle = 0
        End If
        If hRCSystemHandle <> 0 Then
            rc = cwbRC_StopSys(hRCSystemHandle)
            hRCSystemHandle = 0
        End If
        If hCOSystemHandle <> 0 Then
            ' All services are disconnected before the cwbCO system handle is deleted.
            rc = cwbCO_Disconnect(hCOSystemHandle, CWBCO_SERVICE_ALL, Connections.errorHandle)
            rc = cwbCO_DeleteSystem(hCOSystemHandle)
            hCOSystemHandle = 0
        End If
    End Sub

End Class
