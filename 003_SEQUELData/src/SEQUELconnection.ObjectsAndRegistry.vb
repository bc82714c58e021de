' Wraps host-side work for a connection: calling one host program through the remote command API,
' checking objects with CHKOBJ commands, building SQL function and parameter lists from catalog
' tables, normalizing the version string, and reading per-user registry settings. Host program
' calls share the `_callPrmLock` monitor and the `rc` field, so callers on any thread take turns,
' and every exit path releases the lock. Function names are cached in `mvarFunctionNames` per
' database and syntax name, while parameter lists are re-queried on each call. Registry lookups go
' to HKEY_CURRENT_USER and return -1 or "" instead of throwing, which the signon-mode and
' keep-alive code relies on.
Option Strict Off
Option Explicit On

Imports SEQUEL.Common.Utilities
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports SEQUEL.Data.Ado
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Sends `sRequest` to the host as EBCDIC in a 21-byte parameter and reads the reply back into
    ''' the same ByRef arguments. `aDataParm` is re-dimensioned to `DQDataLength`, so any buffer the
    ''' caller passes is replaced. After a successful call, `sRequest` holds the first 20 returned
    ''' characters and `sMsg` holds the returned text.
    ''' </summary>
    Protected Sub VPTJMsg(ByRef sRequest As String, ByRef sMsg As String, Optional ByRef aDataParm() As Byte = Nothing)
        Dim asErrorParm(20) As Byte
        Dim lRtnLen As Integer
        Dim sDataParm As String
        Dim sErrorMsg As String
        Dim sTime As Date
        Dim ex As Exception

        ReDim aDataParm(DQDataLength)
        DebugPrint(">>>---> VPTJMsg - sRequest = " & sRequest, True)
        DebugPrint(">>>---> VPTJMsg - sMsg     = " & sMsg, True)

        ' Polls for the shared lock every millisecond while pumping window messages so the UI
        ' stays responsive. After more than two minutes it throws without ever holding the lock,
        ' so that path must not call `Monitor.Exit`.
        sTime = Now
        Do Until Threading.Monitor.TryEnter(_callPrmLock)
            If DateDiff(DateInterval.Minute, sTime, Now) > 2 Then
                Throw New Exception("Call program timeout")
            End If
            Threading.Thread.Sleep(1)
            Application.DoEvents()
        Loop

        ' From here, each path exits the monitor exactly once: the two Catch blocks before
        ' rethrowing, and the success and failure branches below.
        Try
            'call program to put object on lib list or create SEQUEL product library
            VPTJMsgSetup(asErrorParm, aDataParm)

            ConvertToEBCDICBytes(sRequest, asErrorParm, 0)
            DebugPrint("VPTJMsg - before callpgm", True)
            rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, hVPTJMSG, Connections.errorHandle)
            DebugPrint("VPTJMsg after callpgm", True)
            DebugPrint("VPTJMsg - rc = " & rc, True)
        Catch ex
            Threading.Monitor.Exit(_callPrmLock)     'Release the lock.
            Throw
        End Try
        ' `rc` is a class field, not a local, so it also carries this call's return code to other
        ' members; zero is treated as success.
        If rc = 0 Then
            Try
                sRequest = ConvertEBCDICarray(asErrorParm, 0, 20)
                ' Characters 16 to 20 of the returned header give the length of the message text.
                ' For example, a header ending in "00128" copies 128 converted bytes into `sMsg`.
                ' A non-numeric value makes `CInt` throw, and the Catch then releases the lock and
                ' rethrows.
                lRtnLen = CInt(Mid(sRequest, 16, 5)) 'length of returned HO portion of joblog
                sDataParm = Space(lRtnLen)
                sMsg = ConvertEBCDICarray(aDataParm, 0, lRtnLen)
            Catch ex
                Threading.Monitor.Exit(_callPrmLock)     'Release the lock.
                Throw
            End Try
            Try
                Threading.Monitor.Exit(_callPrmLock)     'Release the lock.
            Catch ex
                MessageBox.Show("Error exiting thread in: VPTJMsg")
            End Try
            Exit Sub
        Else
            ' On failure the lock is released before any dialog is shown, so waiting threads are
            ' not held up while the message box is open. `Err.Raise` then passes `rc` to the
            ' caller as the error number.
            sErrorMsg = "Client access API cwbRC_CallPgm failed for program VPTJMSG."
            'Do this so we won't hang other threads when we throw an exception or error
            'A call to this routine should not be surrounded by On Error/On Error Goto 0
            DebugPrint("VPTJMsg in ErrorExit:", True)
            Try
                Threading.Monitor.Exit(_callPrmLock)     'Release the lock.
            Catch ex
                MessageBox.Show("Error exiting thread in: VPTJMsg")
            End Try
            If Len(Err.Description) > 0 Then sErrorMsg = sErrorMsg & vbCrLf & Err.Description
            Connections.GetError(sErrorMsg, rc)
            safeMsgBox(sErrorMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            Err.Raise(rc, , "Error acquiring joblog.")
        End If
    End Sub


    ''' <summary>
    ''' Returns True when a CHKOBJ command for the object succeeds. For example, ("MYFILE",
    ''' "*USRLIBL", "*FILE") runs "CHKOBJ OBJ(*LIBL/MYFILE) OBJTYPE(*FILE)". Any exception yields
    ''' False.
    ''' </summary>
    Public Function ObjectExists(ByVal sObjName As String, _
            Optional ByVal sObjLib As String = "", _
            Optional ByVal sObjType As String = "*USRSPC", _
            Optional ByRef objMbr As String = "", _
            Optional ByRef badMbr As Boolean = False) As Boolean
        Dim sCMD As String
        Dim sCheckCMD As String
        Dim result As Boolean
        Dim errorNumber As Integer

        Try
            sCMD = "CHKOBJ OBJ("
            ' The case-insensitive replace maps *USRLIBL to *LIBL, and appending "" turns a
            ' Nothing library into an empty string.
            sObjLib = Replace(sObjLib, "*USRLIBL", "*LIBL", 1, -1, CompareMethod.Text) & ""
            ' A String compares equal to Nothing when it is empty too, so an empty name also puts
            ' only the library inside OBJ().
            If sObjName = Nothing Then
                sCMD = sCMD & sObjLib
            Else
                sCMD = sCMD & sObjLib & "/"
            End If
            sCMD = sCMD & sObjName & ") OBJTYPE(" & sObjType & ")"

            sCheckCMD = sCMD
            errorNumber = RunAS400Command(sCheckCMD, False)
            If errorNumber = 0 Then
                result = True
                ' The member is checked only when `objMbr` is non-empty, and *FIRST skips the
                ' second command, leaving True. A failed member check sets `badMbr` to True and
                ' returns False. `badMbr` is never set back to False here, so the caller's initial
                ' value remains in every other case.
                If lenb(objMbr) > 0 Then
                    sCMD = sCMD & " MBR(" & objMbr & ")"
                    If StrComp(objMbr, "*FIRST", CompareMethod.Text) <> 0 Then
                        If RunAS400Command(sCMD, False) <> 0 Then
                            badMbr = True
                            result = False
                        End If
                    End If
                End If
            Else
                DebugPrint("ObjectExists - Result from RunAS400Command : " & sCheckCMD, True)
                DebugPrint("Return Code : " & errorNumber, True)
            End If
            Return result
        Catch ex As Exception
            DebugPrint("SEQUELconnection_ObjectExists error: " & ex.ToString, True)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns entries of the form "name;arg1;result;remarks", sorted and with consecutive
    ''' duplicate rows removed. The cache key is the database and syntax names only, so a call that
    ''' changes only `sPlatformType` gets the cached list.
    ''' </summary>
    Public Function GetFunctionNames(ByRef sDatabaseName As String,
                                     ByRef sPlatformType As String,
                                     ByRef SyntaxName As String) As String()
        Static s_lastDatabaseName As String = "", s_lastSyntaxName As String = ""
        Dim v_DatabaseName As String
        Dim sSQL As String
        Dim rs As SEQUEL.Data.Ado.Recordset
        Dim cnt As Integer
        Dim container() As String
        Dim sProductLibrary As String

        ' Static locals in an instance method are kept per instance, so each connection keeps its
        ' own cache key.
        If SyntaxName <> s_lastSyntaxName Then
            mvarFunctionNames = Nothing
        Else
            If sDatabaseName <> s_lastDatabaseName Then
                mvarFunctionNames = Nothing
            End If
        End If

        If Not (mvarFunctionNames Is Nothing) Then
            Return mvarFunctionNames
        End If

        s_lastDatabaseName = sDatabaseName
        s_lastSyntaxName = SyntaxName

        ' v_DatabaseName variable is used strictly to obtain SQL and built-in functions.
        If sPlatformType = "*ISERIES" And SyntaxName = "*SEQUEL" Then
            v_DatabaseName = "*SEQUEL"
        Else
            v_DatabaseName = sDatabaseName
        End If

        sProductLibrary = mvarSEQUELproductLibrary

        On Error GoTo ERROR_EXIT

        Cursor.Current = Cursors.WaitCursor
        ReDim container(200)
        cnt = 0
        ' The host catalog part is added only for names that start with "*". It pairs each
        ' routine's first parameter (`p`) with its result row (`p1`), and ends in UNION ALL so the
        ' built-in query follows.
        If v_DatabaseName.StartsWith("*") Then
            sSQL = "SELECT DISTINCT substr(rtnname, 1, 15) as rtnname, " &
                   "CASE WHEN p.typename>' ' THEN  substr(p.typename, 1, 20) ELSE substr(p.data_type, 1, 20) " &
                   "END AS arg1, " &
                   "CASE WHEN p1.typename>' ' THEN substr(p1.typename, 1, 20) ELSE substr(p1.data_type, 1, 20) " &
                    "END AS result, r.remarks as remarks " &
                    "FROM qsys2.sysparms p, qsys2.sysparms p1, qsys2.sysroutine r " &
                    "WHERE p.specschema=r.specschema " &
                    "AND p.specname=r.specname " &
                    "AND p.specschema=p1.specschema " &
                    "AND p.specname=p1.specname " &
                    "AND type IN ('S','C') " &
                    "AND p.parmno=1 " &
                    "AND p1.rowtype IN ('R','C') " &
                    "UNION ALL "
        End If
        ' Built-ins come from the product library's `sqlparms` table, with remarks prefixed
        ' "BUILTIN-" plus the schema. SQL99 is always included, and the checks below OR in other
        ' schemas. For example, *ISERIES with *SEQUEL syntax and database adds SEQUEL, QSYS and
        ' DB2.
        sSQL = sSQL & "SELECT p1.rtnname as rtnname, p1.datatype as arg1, p2.datatype as result, CONCAT('BUILTIN-', p1.specschema) as remarks FROM " &
                        sProductLibrary & ".sqlparms p1," &
                        sProductLibrary & ".sqlparms p2 WHERE " &
                        "p1.specname=p2.specname AND " &
                        "p1.specschema=p2.specschema AND " &
                        "p1.parmno=1 AND " &
                        "p2.rowtype IN ('R','C') AND " &
                        "(p1.specschema='SQL99'"
        If v_DatabaseName = "*SEQUEL" Then
            sSQL = sSQL & " OR p1.specschema='SEQUEL'"
        End If
        If sPlatformType = "*ISERIES" Then
            sSQL = sSQL & " OR p1.specschema='QSYS'"
        End If
        If sPlatformType = "*ISERIES" Or sPlatformType = "*DB2" Or sPlatformType = "*ADS" Then
            sSQL = sSQL & " OR p1.specschema='DB2'"
        End If
        ' Vendor schemas are added only when the caller's database name is not *SEQUEL, whatever
        ' `v_DatabaseName` became.
        If sDatabaseName <> "*SEQUEL" Then
            'We will just reuse our Spoon code to bring in all configured spoon builtins
            If sPlatformType = "*SQLSERVER" Then sSQL = sSQL & " OR p1.specschema='SQLSERVER'"
            If sPlatformType = "*ORACLE" Then sSQL = sSQL & " OR p1.specschema='ORACLE'"
            If sPlatformType = "*MYSQL" Then sSQL = sSQL & " OR p1.specschema='MYSQL'"
        End If
        sSQL = sSQL & ")"
        If Left(v_DatabaseName, 1) = "*" Then
            ' This is a string comparison of the first five characters, so "05.04" < "06.01"
            ' excludes ASCII and CHR, while "07.01" keeps them.
            If Left(mvarDBMSVersion, 5) < "06.01" Then
                sSQL = sSQL & " AND p1.rtnname not in('ASCII', 'CHR')"
            End If
        End If
        ' Repeats the built-in query against `sqlparmsx`. The host catalog part names `sysparms`,
        ' so the replace does not alter it.
        If SyntaxName = "*SEQUEL" And sDatabaseName <> "*SEQUEL" Then
            Dim strSQL2 As String = ""
            strSQL2 = Replace(sSQL, "sqlparms", "sqlparmsx", 1, -1, CompareMethod.Binary)
            sSQL = sSQL & "UNION ALL " & strSQL2
        End If
        ' Sorting by name and first argument puts identical rows next to each other, which the
        ' loop relies on because it compares each row only with the previous kept entry.
        sSQL = sSQL & " ORDER BY 1, 2"
        rs = ADOConnection2.Execute(sSQL)
        Dim exactDup As Boolean = False, lastValue As String = ""
        Do While Not (rs.EOF)
            If cnt > UBound(container) Then ReDim Preserve container(cnt + 50)
            lastValue = rs.Fields("rtnname") & ";" & rs.Fields("arg1") & ";" & rs.Fields("result") & ";" & rs.Fields("Remarks")
            exactDup = False
            If cnt > 0 Then
                If lastValue = container(cnt - 1) Then
                    exactDup = True
                End If
            End If
            If Not exactDup Then
                container(cnt) = lastValue
                cnt = cnt + 1
            End If
            rs.MoveNext()
        Loop
        rs.Close()

' Normal completion also falls through to here with `Err.Number` zero. Rows read before an error
' are still returned.
ERROR_EXIT:
        Dim errNum As Integer
        errNum = Err.Number
        If errNum <> 0 Then DebugPrint(String.Format("SEQUELconnection_GetFunctionNames error: {0} {1}", errNum, Err.Description), True)
        ' When nothing was read, including after an error, the result is one element holding
        ' Nothing. Unless an error occurred, that array is cached below, so later calls with the
        ' same database and syntax names return it without querying again.
        If cnt > 0 Then ReDim Preserve container(cnt - 1) Else ReDim container(0)
        mvarFunctionNames = CopyArray(container)
        GetFunctionNames = mvarFunctionNames
        ' On error the caller still receives the partial array, but the cache is cleared so it is
        ' not reused.
        If errNum <> 0 Then mvarFunctionNames = Nothing
        Cursor.Current = Cursors.Default
    End Function
    ''' <summary>
    ''' Queries the product library's `sqlparms` table, then `qsys2.sysparms` with columns aliased
    ''' to the same names, so one loop reads both. Each entry is
    ''' "name;type;length;optional;repeat;values;help", followed by one tab-prefixed entry in the
    ''' same layout for each parameter. An error in the first pass skips the second one.
    ''' </summary>
    Public Function GetFunctionParms(ByRef FunctionName As String) As String()
        Dim cnt As Integer
        Dim cnt2 As Short
        Dim sSQL As String
        Dim rs As SEQUEL.Data.Ado.Recordset
        Dim Specname As String
        Dim lastValue As String
        Dim container() As String

        On Error GoTo ERROR_EXIT

        Cursor.Current = Cursors.WaitCursor
        ReDim container(10)
        Specname = UCase(FunctionName)
        ' Quotes are doubled for the SQL literals. "SUBSTR" matches specname 'SUBSTR' or anything
        ' LIKE 'SUBST0%'.
        Dim sqlSpecname As String = Replace(Specname, "'", "''")
        Dim sqlPrefix As String = Replace(Left(Specname, 5), "'", "''")
        Do While cnt2 < 2
            'To reuse some of our spoon input, lets try performing a lookup from that catalog
            Select Case cnt2
                Case 0
                    sSQL = "SELECT specschema, specname, parmname, rowtype, parmno, datatype, length, optional, repeat, values, helpid " &
                    "FROM " & sProdLib & ".sqlparms s " &
                    "WHERE specname = '" & sqlSpecname & "' " &
                    "or specname like '" & sqlPrefix & "0%' " &
                    "ORDER BY specschema, specname, parmno"
                Case 1
                    sSQL = "SELECT specschema as SPECSCHEMA, specname as SPECNAME, substr(value(parmname, 'item'), 1, 15) as PARMNAME, rowtype as ROWTYPE, parmno as PARMNO, " &
                           "substr(value(typename, data_type), 1, 20) as DATATYPE, " &
                           "case when scale is not null then concat(substr(DIGITS(precision), 9, 2), concat(',', substr(DIGITS(scale), 9, 2))) " &
                                "when precision is not null then substr(DIGITS(precision), 6, 5) " &
                                "else substr(DIGITS(charlen), 6, 5) end as LENGTH, 'N' as OPTIONAL, nullif(' ', ' ') as REPEAT, nullif(' ', ' ') as VALUES, remarks as HELPID " &
                        "FROM qsys2.sysparms s " &
                        "WHERE specname = '" & sqlSpecname & "' " &
                        "or specname like '" & sqlPrefix & "0%' " &
                        "ORDER BY specschema, specname, parmno"
            End Select
            rs = ADOConnection2.Execute(sSQL)
            Do While Not (rs.EOF)
                If cnt > UBound(container) Then ReDim Preserve container(cnt + 10)
                lastValue = ""
                ' Parameter rows are collected until an R or C row arrives. That row becomes the
                ' entry's head, so grouping is correct only when the ORDER BY puts a routine's
                ' parameter rows before its result row.
                Do Until rs.EOF OrElse rs.Fields("rowtype").ToString = "R" OrElse rs.Fields("rowtype").ToString = "C"
                    lastValue = lastValue & vbTab & rs.Fields("parmName") & ";" &
                                                  rs.Fields("datatype") & ";" &
                                                  rs.Fields("Length") & ";" &
                                                  rs.Fields("Optional") & ";" &
                                                  rs.Fields("REPEAT") & ";" &
                                                  rs.Fields("Values") & ";" &
                                                  rs.Fields("HELPID")
                    rs.MoveNext()
                Loop
                ' Parameters left without a following R or C row are dropped when the recordset
                ' ends.
                If rs.EOF Then Exit Do
                lastValue = rs.Fields("specname") & ";" &
                                rs.Fields("datatype") & ";" &
                                rs.Fields("Length") & ";" &
                                rs.Fields("Optional") & ";" &
                                rs.Fields("REPEAT") & ";" &
                                rs.Fields("Values") & ";" &
                                rs.Fields("HELPID") & lastValue
                Dim i As Short
                ' Searches all earlier entries, not just the last one. When nothing matches, or
                ' `cnt` is 0, the loop leaves `i` at -1, which adds the entry.
                For i = cnt - 1 To 0 Step -1
                    If container(i) = lastValue Then Exit For
                Next
                If i < 0 Then
                    container(cnt) = lastValue
                    cnt = cnt + 1
                End If
                ' Steps past the R or C row used as the head.
                If Not rs.EOF Then rs.MoveNext()
            Loop
            rs.Close()
            cnt2 = cnt2 + 1
        Loop

' Reached on normal completion or after an error. Whatever was collected is returned, or a single
' Nothing element if nothing was.
ERROR_EXIT:
        If cnt > 0 Then ReDim Preserve container(cnt - 1) Else ReDim container(0)
        GetFunctionParms = CopyArray(container)
        Cursor.Current = Cursors.Default
        Dim errNum As Integer
        errNum = Err.Number
        If errNum <> 0 Then DebugPrint("SEQUELconnection_GetFunctionParms error: " & errNum.ToString & " " & Err.Description, True)
    End Function


    Protected Function ProductLibrary() As String
        ProductLibrary = sProdLib
    End Function
    ''' <summary>
    ''' Reads the class-level `aDataParm` buffer and converts at most 1024 bytes of it.
    ''' </summary>
    Public Function GetPgmParm(ByRef lrtnLen As Short) As String

        Dim DataLength As Integer
        If lrtnLen > 1024 Then DataLength = 1024 Else DataLength = lrtnLen
        GetPgmParm = ConvertEBCDICarray(aDataParm, 0, DataLength)

    End Function
    ''' <summary>
    ''' Returns a new SEQUELobject built by its parameterless constructor.
    ''' </summary>
    Friend Function newSequelView(ByRef ObjectLibrary As String, ByRef ObjectName As String, ByRef ObjectType As SEQUELobject.ObjectTypeEnum) As SEQUELobject
        newSequelView = New SEQUELobject()
    End Function

    Protected Function getHostName() As String
        getHostName = sCurrentSystem
    End Function

    ''' <summary>
    ''' Rewrites `mvarSQVersion` as "MM.mm.rrrrrr". Packed values whose first two characters sort
    ''' above "08" get dots inserted, for example "1102000123" becomes "11.02.000123". Other values
    ''' are split on dots. If either conversion throws, "00.00.000000" is stored.
    ''' </summary>
    Private Sub fixSEQUELversion()
        Dim version As String = "00.00.000000"
        If mvarSQVersion.Substring(0, 2) > "08" Then
            Try
                version = mvarSQVersion.Substring(0, 2) & "." & mvarSQVersion.Substring(2, 2) & "." & mvarSQVersion.Substring(4)
            Catch ex As Exception
                DebugPrint("SEQUELconnection_fixSEQUELversion error: " & mvarSQVersion & " " & ex.ToString, True)
            End Try
        Else
            Dim container As Object
            Dim major, minor, revision As Short
            Try
                container = Split(mvarSQVersion, ".")
                ' The parts are used only when `safeUbound` returns 3. Otherwise `major`, `minor`
                ' and `revision` stay 0 and format as "00.00.000000". With three parts of 7, 1 and
                ' 5, the result is "07.01.000005".
                If safeUbound(container) = 3 Then
                    major = container(0)
                    minor = container(1)
                    revision = container(2)
                End If
                version = Format(major, "0#") & "." & Format(minor, "0#") & "." & Format(revision, "00000#")
            Catch ex As Exception
                DebugPrint("SEQUELconnection_fixSEQUELversion error: " & mvarSQVersion & " " & ex.ToString, True)
            End Try
        End If
        mvarSQVersion = version
    End Sub

    ''' <summary>
    ''' Looks for the "Signon Mode" DWORD under the system's entry in the "My Connections"
    ''' environment first. If it is not there, it looks under the environment named by "Current
    ''' Environment". It returns -1 when neither is found or the lookup throws.
    ''' </summary>
    Private Function GetClientAccessSignonMode(SystemName As String) As Integer
        Dim KeyName As String
        Dim ReturnValue As Integer = -1

        KeyName = "Software\IBM\Client Access Express\CurrentVersion\Environments\My Connections\" & SystemName & "\Communication"
        Try
            ReturnValue = GetRegDWord(KeyName, "Signon Mode")
            If ReturnValue <> -1 Then
                Return ReturnValue
            End If

            KeyName = "Software\IBM\Client Access Express\CurrentVersion"
            Dim CurrentEnvironment As String = GetRegString(KeyName, "Current Environment")
            If CurrentEnvironment.Length = 0 Then
                Return ReturnValue
            End If

            KeyName = "Software\IBM\Client Access Express\CurrentVersion\Environments\" & CurrentEnvironment & "\" & SystemName & "\Communication"
            Return GetRegDWord(KeyName, "Signon Mode")

        Catch ex As Exception
            DebugPrint("SEQUELconnection_GetClientAccessSignonMode failed: " & KeyName & " " & ex.Message, True)
            Return ReturnValue
        End Try
    End Function
    ''' <summary>
    ''' Reads a value from a key under HKEY_CURRENT_USER as text. A missing key or value, or an
    ''' exception, gives an empty string.
    ''' </summary>
    Private Function GetRegString(ByVal sKey As String, ByVal ValueKey As String) As String

        Dim str As String = ""
        Dim loc_rk As RegistryKey
        Dim val As Object

        Try
            loc_rk = Registry.CurrentUser.OpenSubKey(sKey)
            If Not (loc_rk Is Nothing) Then
                val = loc_rk.GetValue(ValueKey)
                loc_rk.Close()
                If Not val Is Nothing Then
                    str = val.ToString
                    Return str
                End If
                Return str
            End If
            Return str
        Catch ex As Exception
            DebugPrint(String.Format("SEQUELconnection_GetRegString failed for {0}, Value: {1}{2}{3}", sKey, ValueKey, vbCrLf, ex.Message), True)
            Return str
        End Try
    End Function
    ''' <summary>
    ''' Returns -1 when the key or value is missing. A value that cannot be converted to Integer
    ''' throws during the assignment, and the Catch then returns -1, because `number` is still
    ''' unchanged.
    ''' </summary>
    Private Function GetRegDWord(ByVal sKey As String, ByVal ValueKey As String) As Integer
        Dim number As Integer = -1
        Dim loc_rk As RegistryKey
        Dim val As Object

        Try
            loc_rk = Registry.CurrentUser.OpenSubKey(sKey)
            If Not (loc_rk Is Nothing) Then
                val = loc_rk.GetValue(ValueKey)
                loc_rk.Close()
                If Not val Is Nothing Then
                    number = val
                    Return number
                End If
                Return number
            End If
            Return number
        Catch ex As Exception
            DebugPrint(String.Format("SEQUELconnection_GetRegDWord failed for {0}, Value: {1}{2}{3}", sKey, ValueKey, vbCrLf, ex.Message), True)
            Return number
        End Try
    End Function
    Private WithEvents KeepAliveTimer As Windows.Forms.Timer
    ''' <summary>
    ''' The KeepAlive value is in seconds, so 30 gives a 30000 ms interval. A value below 1,
    ''' including -1 when the value is missing, leaves no timer running. A Windows Forms timer ticks
    ''' through the message loop of the thread that created it.
    ''' </summary>
    Private Sub StartKeepAlive()
        Dim pingInterval As Integer
        Try
            pingInterval = GetRegDWord("SOFTWARE\SEQUEL ViewPoint\General", "KeepAlive")
        Catch ex2 As Exception
        End Try
        If pingInterval < 1 Then
            Exit Sub
        End If
        DebugPrint("Start KeepAlive timer - Ping Interval = " & pingInterval, True)
        KeepAliveTimer = New Windows.Forms.Timer
        KeepAliveTimer.Interval = pingInterval * 1000
        KeepAliveTimer.Enabled = True
    End Sub
End Class
