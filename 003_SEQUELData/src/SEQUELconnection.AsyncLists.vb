' Publishes data sources to the host's SEQUELHOST entries, saves two settings to the registry,
' checks a command string through a remote program, and starts asynchronous object, field, schema
' and IFS list requests. UpdateSequelHostFile sends one fixed-width record per data source through
' UpdateSequelHostFileEntry and rebuilds the in-memory host list as it goes. CheckCommandString
' takes _callPrmLock around its remote call and keeps the program handle in dx. Each public Get*
' list method packs its arguments into a fixed-width Filter in a ThreadParms and starts a new
' thread on ExecuteAsyncConnectionFunction. That method dispatches to the list routines, and
' results go back through events carrying the caller's EventTarget.
Imports System.Collections.Generic
Imports System.Text
Imports System.IO
Imports System.Threading
Imports SEQUEL.Object.Utilities
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports SequelParserInterop

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Handle of the CHKCMDSTRC program object, set by cwbRC_CreatePgm and then used for AddParm
    ''' and CallPgm; CheckCommandString only touches it while holding _callPrmLock.
    ''' </summary>
    Dim dx As Integer

    ''' <summary>
    ''' adds ViewPoint published data sources to SEQUELHOST
    ''' </summary>
    Public Sub UpdateSequelHostFile()
        If mvarSwsRepository.SwsServer.DataSources.Count = 0 Then Exit Sub
        ' The version is compared as a string, character by character, so it only orders correctly
        ' against values written in the same fixed-width format.
        If SEQUELVersion < "11.09.171107" Then Exit Sub

        ' The list is replaced, not appended to, so each run rebuilds it from scratch; the early
        ' exits above leave the previous list untouched.
        mvarSequelHosts = New List(Of HostStruct)

        ' The built-in *SEQUEL, *LOCAL and optional *LOCALSYS entries are only added when the
        ' default authority check is not *ADS.
        If DftAuthChk <> "*ADS" Then
            mvarSequelHosts.Add(New HostStruct("*SEQUEL", "*ISERIES", ""))
            mvarSequelHosts.Add(New HostStruct("*LOCAL", "*ISERIES", ""))
            If SyntaxEnabled Then mvarSequelHosts.Add(New HostStruct("*LOCALSYS", "*ISERIES", ""))
        End If

        Try
            For Each dts As ListDatasourceStruct In mvarSwsRepository.SwsServer.DataSources
                ' Each data source has its own Try, so one bad entry is logged and the loop moves
                ' on to the next.
                Try
                    ' The host entry is sent for every data source, including aliases starting
                    ' with "*", which are then left out of the in-memory list.
                    UpdateSequelHostFileEntry(dts.Alias, dts.type.name, dts.userId, dts.password, dts.driver, dts.url)
                    If Not dts.Alias.StartsWith("*") Then
                        Dim convServer As String = "*OTHER"
                        ' Type names are uppercased, so matching is case-insensitive, and unknown
                        ' types keep *OTHER. Example: "DB2/400" with driver
                        ' com.helpsystems.jdbc.SCDriver and a url starting "jdbc:hsjdew:" gives
                        ' *JDE_WORLD. The same driver with any other url gives *ADS, and another
                        ' driver leaves *OTHER.
                        Select Case dts.type.name.ToUpper
                            Case "DB2/400"
                                If dts.driver.StartsWith("com.helpsystems.jdbc.SCDriver", StringComparison.CurrentCultureIgnoreCase) Then
                                    If dts.url.StartsWith("jdbc:hsjdee:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_E1"
                                    ElseIf dts.url.StartsWith("jdbc:hsjdew:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_WORLD"
                                    Else
                                        convServer = "*ADS"
                                    End If
                                End If
                            Case "IBM WINDB2"
                                convServer = "*DB2"
                            Case "MS SQLSERVER"
                                convServer = "*SQLSERVER"
                            Case "ORACLE 11G"
                                convServer = "*ORACLE"
                            Case "POSTGRESQL"
                                convServer = "*POSTGRESQL"
                            Case "MYSQL"
                                convServer = "*MYSQL"
                            Case "EXCEL"
                                convServer = "*EXCEL"
                            Case "ACCESS"
                                convServer = "*ACCESS"
                            ' Unlike DB2/400, the JDE types have no *ADS fallback: a matching
                            ' driver with an unrecognised url prefix stays *OTHER.
                            Case "JDE ERP"
                                If dts.driver.StartsWith("com.helpsystems.jdbc.SCDriver", StringComparison.CurrentCultureIgnoreCase) Then
                                    If dts.url.StartsWith("jdbc:hsjdee:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_E1"
                                    ElseIf dts.url.StartsWith("jdbc:hsjdew:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_WORLD"
                                    End If
                                End If
                            Case "JDE WORLD"
                                If dts.driver.StartsWith("com.helpsystems.jdbc.SCDriver", StringComparison.CurrentCultureIgnoreCase) Then
                                    If dts.url.StartsWith("jdbc:hsjdee:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_E1"
                                    ElseIf dts.url.StartsWith("jdbc:hsjdew:", StringComparison.CurrentCultureIgnoreCase) Then
                                        convServer = "*JDE_WORLD"
                                    End If
                                End If
                        End Select
                        mvarSequelHosts.Add(New HostStruct(dts.Alias, convServer, dts.url))
                    End If
                Catch ex As Exception
                    DebugPrint("Error Updating SEQUELHOST file for " & dts.Alias, True)
                End Try
            Next
        Catch e As Exception
            DebugPrint("Error in UpdateSequelHostFile", True)
            DebugPrint(e.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one data source as a fixed-width record through the data queue under key DATASOURCE,
    ''' then calls the host program and reads back its parameter; returns True only when that
    ''' parameter starts with DATASOURCE.
    ''' </summary>
    Private Function UpdateSequelHostFileEntry(ByVal server As String, ByVal servertype As String, ByVal user As String,
                                               ByVal encpassword As String, ByVal driver As String, ByVal constr As String) As Boolean
        Dim ReturnValue, PgmParmStr As String

        sDQKey = "DATASOURCE"
        ' Field widths are 18, 18, 18, 200, 65 and 160, 479 characters in all. PadRight only pads,
        ' so each value must fit its width to keep the later fields at their offsets.
        ReturnValue = server.PadRight(18) & servertype.PadRight(18) & user.PadRight(18) & encpassword.PadRight(200) &
            driver.PadRight(65) & constr.PadRight(160)
        DQSndRcv("S", sDQKey, ReturnValue, False)
        PgmParm = "DATASOURCE"
        Try
            PgmParmStr = "Missing"
            CallPgm(PgmParmStr)
        Catch e As Exception
            DebugPrint(e.Message, True)
            Return False
        End Try
        ' The parameter is read back after the call; a reply that does not begin with DATASOURCE
        ' counts as a failed update and is logged with the server name.
        PgmParmStr = GetPgmParm(256)
        If PgmParmStr.StartsWith("DATASOURCE") Then
            Return True
        Else
            DebugPrint(String.Format("Error setting SEQUEL Host Entry for server {0}.", server), True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Save repository mode setting to registry
    ''' </summary>
    Public Sub SaveRepoMode(ByRef repomode As Boolean)
        Dim strValue As String = ""
        ' The Boolean is converted implicitly to "True" or "False" and stored as a string value;
        ' the ByRef argument is never changed.
        strValue = repomode
        Try
            ' OpenSubKey returns Nothing when the key is missing, so SetValue then throws and the
            ' failure is only logged; the key is never created here.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
                key.SetValue("RepositoryMode", strValue)
            End Using
        Catch e As Exception
            DebugPrint("modRegistry_SaveRepoMode failed", True)
        End Try
    End Sub

    ''' <summary>
    ''' Save SEQUEL server SWS_URL to registry
    ''' </summary>
    ''' <param name="SwsUrl">URL to SEQUELSA SWS servlet - should be jdbc host url</param>
    Public Sub SaveSwsUrl(ByVal SwsUrl As String)
        Try
            ' As in SaveRepoMode, a missing key means nothing is written and only a log line
            ' results.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True)
                key.SetValue("SWS_URL", SwsUrl)
            End Using
        Catch e As Exception
            DebugPrint("modRegistry_SaveSwsUrl failed", True)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the command text, converted to EBCDIC, to the host program CHKCMDSTRC and returns 0
    ''' when the call succeeds, or -1 after logging the reason.
    ''' </summary>
    Public Function CheckCommandString(ByRef sCmd As String) As Short
        Dim SqlCommandBytes() As Byte = New Byte(0) {}
        Dim CommandStringLengthBytes() As Byte
        ' New Byte(n) makes n + 1 elements, so the buffer is one byte longer than the command.
        Dim CommandStringBytes() As Byte = New Byte(sCmd.Length) {}
        Dim UnicodeMessage As String = ""
        ConvertToEBCDICBytes(sCmd, CommandStringBytes, 0)
        ' Layout is a two-byte length followed by the EBCDIC text: CommandStringBytes.Length + 3
        ' elements, which is the command length plus four.
        SqlCommandBytes = New Byte(CommandStringBytes.Length + 2) {}
        CommandStringLengthBytes = BitConverter.GetBytes(sCmd.Length)
        ' BitConverter gives the low byte first on little-endian machines, so taking byte 1 then
        ' byte 0 writes a big-endian 16-bit length; a 300-character command gives 0x01 then 0x2C.
        ' Only the low 16 bits of the length are sent.
        SqlCommandBytes(0) = CommandStringLengthBytes(1)
        SqlCommandBytes(1) = CommandStringLengthBytes(0)
        CommandStringBytes.CopyTo(SqlCommandBytes, 2)
        Dim lockTaken As Boolean = False
        Try
            Dim StartTime As DateTime = Now
            ' Polls the lock instead of blocking, sleeping 1 ms and pumping Windows messages so a
            ' UI thread stays responsive while another call holds it.
            While Not Monitor.TryEnter(_callPrmLock)
                ' DateDiff counts minute boundaries crossed, so the timeout fires after roughly
                ' two to three minutes; the exception is not caught here and reaches the caller
                ' without the lock taken.
                If DateDiff(DateInterval.Minute, StartTime, Now) > 2 Then Throw New Exception("Call program timeout")
                Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            End While
            ' Recorded so the Finally block releases the lock only when this call acquired it.
            lockTaken = True
            rc = RemoteCommand.cwbRC_CreatePgm("CHKCMDSTRC", "*LIBL", dx)
            If rc <> 0 Then
                UnicodeMessage = "could not create CHKCMDSTRC."
                ' Jumping out of the Try still runs the Finally block, so the lock is released
                ' before the error is reported.
                GoTo ReportError
            Else
                ' The first buffer element is passed ByRef, which gives the API the start address
                ' of the whole buffer; its length is the third argument.
                rc = RemoteCommand.cwbRC_AddParm(dx, 1, SqlCommandBytes.Length, SqlCommandBytes(0))
                rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, dx, VPConnector.Connections.errorHandle)
            End If
        Finally
            Try
                If lockTaken Then Monitor.Exit(_callPrmLock)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Error exiting thread in: RobotScheduleInstalled")
            End Try
        End Try
        ' rc now holds the cwbRC_CallPgm result; zero means success and returns 0 at once.
        If rc <> 0 Then
            UnicodeMessage = "problem calling CHKCMDSTRC."
        Else
            Return 0
        End If
ReportError:
        UnicodeMessage = "CheckCommandString error: " & UnicodeMessage
        ' Err.Description and the connector's error text are appended when present, so the log
        ' carries host-side detail as well as the local message.
        If Err.Number <> 0 Then UnicodeMessage = UnicodeMessage & " " & Err.Description
        If Not VPConnector.Connections.errorText Is Nothing Then
            If VPConnector.Connections.errorText.Length > 0 Then UnicodeMessage = UnicodeMessage & " " & VPConnector.Connections.errorText
        End If
        DebugPrint(UnicodeMessage, True)
        Return -1

    End Function

    ''' <summary>
    ''' With no object name the library itself is checked as a *LIB object; otherwise the name is
    ''' checked as a *USRSPC inside the library.
    ''' </summary>
    Public Function CheckSequelObjectExists(ByVal library As String, Optional ByVal objectName As String = "") As Boolean

        If objectName = "" Then
            Return ObjectExists(objectName, library, "*LIB", "", False)
        Else
            Return ObjectExists(objectName, library, "*USRSPC", "", False)
        End If

    End Function

    ''' <summary>
    ''' Scans up to 100 job log messages, read backward, for searchString and returns the text after
    ''' the first 11 characters of the first match, or an empty string when nothing matches.
    ''' </summary>
    Private Function SearchJobLogForString(ByVal searchString As String) As String
        Dim TargetState As String = ""
        Dim messages() As String = GetJobLog("0", JobLogSequence.Backward, 100)
        For msgIndex As Integer = 0 To messages.Length - 1
            Dim msg As String = messages(msgIndex)
            ' A "results from VIEWDEF" message is checked first and ends the scan, even when that
            ' same message also contains searchString.
            If msg.Contains("results from VIEWDEF") Then Exit For
            If msg.Contains(searchString) Then
                ' A matching message must be at least 11 characters long or Substring throws;
                ' exactly 11 gives an empty result.
                TargetState = msg.Substring(11)
                Exit For
            End If
        Next
        Return TargetState
    End Function

    ''' <summary>
    ''' Executes routines as defined by AsyncFunction.  
    ''' </summary>
    ''' <param name="threadparms">
    ''' threadparms.AsyncFunction = An existing class function that
    ''' runs synchronously.
    ''' </param>
    ''' <remarks>
    '''  This routine was designed to execute existing SEQUELconnection
    ''' functions that run synchronously and execute them asynchronously.
    ''' </remarks>
    Public Sub ExecuteAsyncConnectionFunction(ByVal threadParms As ThreadParms)
        ' Every exception is logged and not rethrown, so a failed lookup raises no event at all.
        Try

            ' Nothing is returned from here, since this runs on its own thread; the QTEMP case
            ' shows the event route, raising GotLibraryEvent with the caller's EventTarget.
            With threadParms
                Select Case .AsyncFunction
                    Case AsyncFunctionsEnum.GetAS400objectsA
                        GetObjectList(threadParms, .Filter, .EventTarget)
                    Case AsyncFunctionsEnum.GetLibrariesA
                        ' QTEMP is answered locally without a host list: one event naming QTEMP,
                        ' then one with an empty name.
                        If .Filter = "QTEMP" Then
                            RaiseEvent_(GotLibraryEvent, New Object() {"QTEMP", .EventTarget})
                            RaiseEvent_(GotLibraryEvent, New Object() {"", .EventTarget})
                        Else
                            ' Libraries are listed as *LIB objects in QSYS. The name is padded or
                            ' cut to 10 characters, so "AB*" becomes "AB*" plus seven blanks,
                            ' followed by *LIB padded with blanks.
                            GetObjectList(threadParms, "QSYS      " & Left(.Filter + "          ", 10) &
                                          "*LIB                ", .EventTarget)
                        End If
                    Case AsyncFunctionsEnum.GetFileMembersA
                        GetObjectList(threadParms, .Filter, .EventTarget)
                    Case AsyncFunctionsEnum.GetFileFormatsA
                        ' Formats reuse the library-and-file filter with a 10-character *FMT type
                        ' appended.
                        GetObjectList(threadParms, .Filter & "*FMT      ", .EventTarget)
                    Case AsyncFunctionsEnum.GetFileFieldsA
                        ' The Boolean selects batch or one-at-a-time retrieval; the Batch enum
                        ' values pass True, as for schemas and tables below.
                        GetFieldList(threadParms, .Filter, .EventTarget, False)
                    Case AsyncFunctionsEnum.GetFileFieldsBatchA
                        GetFieldList(threadParms, .Filter, .EventTarget, True)
                    Case AsyncFunctionsEnum.GetIFSListA
                        GetIFSItemList(threadParms, .Filter, .EventTarget)
                    Case AsyncFunctionsEnum.GetSchemasBatchA
                        GetSchemaList(threadParms, .Filter, .EventTarget, True)
                    Case AsyncFunctionsEnum.GetSchemasA
                        GetSchemaList(threadParms, .Filter, .EventTarget, False)
                    Case AsyncFunctionsEnum.GettablesA
                        GetTableList(threadParms, .Filter, .EventTarget, False)
                    Case AsyncFunctionsEnum.GettablesBatchA
                        GetTableList(threadParms, .Filter, .EventTarget, True)
                    Case AsyncFunctionsEnum.GetColumnsA
                        GetColumnList(threadParms, .Filter, .EventTarget)
                End Select
            End With
        Catch ex As Exception
            DebugPrint("Error in ExecuteAsyncConnectionFunction: " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new thread for each call and returns at once; members arrive later through events
    ''' for EventTarget. Threads made this way are foreground threads, so a pending request keeps
    ''' the process alive until it ends.
    ''' </summary>
    Public Sub GetFileMembers(ByRef library As String, ByRef file As String, Optional ByRef EventTarget As Integer = 0)
        Dim threadParms As New ThreadParms
        With threadParms
            .AsyncFunction = AsyncFunctionsEnum.GetFileMembersA
            ' The ByRef parameters are only read; the filter captures their values before the
            ' thread starts.
            .Filter = QtdName(library) + QtdName(file)
            .EventTarget = EventTarget
        End With
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)
        pub.Start(threadParms)
    End Sub

    Public Sub GetFileFormats(ByRef library As String, ByRef file As String, Optional ByRef EventTarget As Integer = 0)
        Dim threadParms As New ThreadParms
        With threadParms
            .AsyncFunction = AsyncFunctionsEnum.GetFileFormatsA
            .Filter = QtdName(library) + QtdName(file)
            .EventTarget = EventTarget
        End With
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)
        pub.Start(threadParms)
    End Sub

    ''' <summary>
    ''' Same thread pattern as GetFileMembers; RequestType becomes a one-letter flag, N, Y or C, at
    ''' the end of the filter.
    ''' </summary>
    Public Sub GetFileFields(ByRef library As String, ByRef file As String, ByRef Format_Renamed As String, ByRef RequestType As GetFieldListType, Optional ByRef EventTarget As Integer = 0, Optional ByRef inBatch As Boolean = False)
        Dim Parm As String
        If RequestType = GetFieldListType.abbrev Then
            Parm = "N"
        ElseIf RequestType = GetFieldListType.EXTENDED Then
            Parm = "Y"
        ElseIf RequestType = GetFieldListType.CONTINUE Then
            ' If RequestType matches none of the three, Parm stays Nothing and concatenates as an
            ' empty string, so the filter ends without a flag.
            Parm = "C"
        End If

        Dim threadParms As New ThreadParms
        If inBatch Then
            DebugPrint("Get fields in batch mode", True)
            threadParms.AsyncFunction = AsyncFunctionsEnum.GetFileFieldsBatchA
        Else
            DebugPrint("Get fields 1 at a time", True)
            threadParms.AsyncFunction = AsyncFunctionsEnum.GetFileFieldsA
        End If

        ' The file comes before the library here, the reverse of the other list methods; the
        ' format is uppercased with Ucase400 and padded or cut to 10 characters.
        threadParms.Filter = QtdName(file) + QtdName(library) + Left(Ucase400(Format_Renamed) + "          ", 10) & Parm
        threadParms.EventTarget = EventTarget
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)
        pub.Start(threadParms)
    End Sub

    Public Sub GetAS400objects(ByRef library As String, ByRef nameMask As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, Optional ByRef EventTarget As Integer = 0)
        Dim ExecutionString As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(10)

        Dim threadParms As New ThreadParms
        threadParms.AsyncFunction = AsyncFunctionsEnum.GetAS400objectsA
        ' Adding ten blanks and taking the left 10 pads short values and truncates long ones, so
        ' "*FILE" becomes "*FILE" plus five blanks.
        threadParms.Filter = QtdName(library) + QtdName(nameMask) +
            Left(ObjectType + "          ", 10) + Left(ObjectSubtype + "          ", 10)
        threadParms.EventTarget = EventTarget
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)
        pub.Start(threadParms)
    End Sub

    ''' <summary>
    ''' This initiates the library list retrieval in response to the <see cref="SEQUELconnection.GetLibraries">
    ''' GetLibraries</see> command.
    ''' </summary>
    Public Sub GetLibraries(ByRef filter As String, Optional ByRef eventTarget As Integer = 0)


        ' A filter of QTEMP is answered in ExecuteAsyncConnectionFunction without a host call.
        Dim threadParms As New ThreadParms(AsyncFunctionsEnum.GetLibrariesA, filter, eventTarget)
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)     'Async
        pub.Start(threadParms)

    End Sub

    Public Sub GetIFSItems(ByRef ListType As IFSListType, ByRef IFSPath As String, Optional ByRef EventTarget As Integer = 0)
        Dim threadParms As New ThreadParms
        threadParms.AsyncFunction = AsyncFunctionsEnum.GetIFSListA
        ' The filter is the list type as a right-aligned 2-character number, then the path length
        ' right-aligned in 4 characters, then the path: type 1 and "/home" give " 1   5/home".
        ' Lengths over 9999 keep only their last four digits.
        threadParms.Filter = Right(" " & ListType, 2) & Right("   " & CStr(Len(IFSPath)), 4) & IFSPath
        threadParms.EventTarget = EventTarget
        Dim pub As New Thread(AddressOf ExecuteAsyncConnectionFunction)
        pub.Start(threadParms)
    End Sub

End Class
