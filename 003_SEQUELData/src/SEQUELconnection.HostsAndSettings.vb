' Helpers for a live host session that share this class's connection state. A keep-alive timer
' probes the host with a command, a data-queue round trip and an ADO query, and it stops itself
' when the command or the data-queue ping fails. Per-system settings such as the web address and
' the template library are read from and written to a current-user registry key named by the
' system. CallGalrinorRouterx holds Lock so that only one thread at a time uses the shared program
' handle. Host lists load lazily from QTEMP, and combinePrompts merges the unfilled variables of
' several objects into one prompt.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Each tick checks the session in three stages. A failed CHKOBJ or a data-queue exception
    ''' stops and disposes the timer, so no more ticks run. A failed ADO query is only logged, and
    ''' the timer keeps ticking.
    ''' </summary>
    Private Sub KeepAliveTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeepAliveTimer.Tick

        Dim cmd As String
        Dim Err As String

        Try
            ' CHKOBJ on a program in the product library costs little and needs a working
            ' remote-command session, so a nonzero return code is treated as a lost connection.
            cmd = String.Format("CHKOBJ {0}/VPTINIT *PGM", mvarSEQUELproductLibrary)
            VPConnector.rc = RunAS400Command(cmd, True)

            If VPConnector.rc <> 0 Then
                Err = "KeepAliveTimer_Tick: chkobj didn't work - connection is lost - remove keep alive timer"
                VPConnector.DebugPrint(Err, True)
                KeepAliveTimer.Stop()
                KeepAliveTimer.Dispose()
            Else
                Try
                    Err = "hit the dataque"
                    VPConnector.DebugPrint(Err, True)
                    ' The "R" request with the PINGXX key needs the host to answer over the data
                    ' queue, so an exception here means that channel is gone.
                    Me.DQSndRcv("R", "          PINGXX", cmd, True)

                    Dim s As String = "SELECT 1 from {0}.sqlexec"
                    s = String.Format(s, Me.SEQUELproductLibrary)
                    'VP303
                    Try
                        ' The result is discarded. The query only has to run without throwing to
                        ' show that the second ADO connection still works.
                        Dim rs As SEQUEL.Data.Ado.Recordset = Me.ADOConnection2.Execute(s)
                    Catch ex As Exception
                        Err = "ADOconnection ping failed - ADO connection is probably lost"
                        VPConnector.DebugPrint(Err, True)
                    End Try
                Catch ex2 As Exception
                    Err = "dataque ping didn't work - connection is lost - remove keep alive timer"
                    VPConnector.DebugPrint(Err, True)
                    KeepAliveTimer.Stop()
                    KeepAliveTimer.Dispose()
                End Try
            End If
        Catch ex As Exception
            Err = "Error in KeepAliveTimer_Tick"
            VPConnector.DebugPrint(Err, True)
            Err = ex.Message
            VPConnector.DebugPrint(Err, True)
        End Try
    End Sub
    ''' <summary>
    ''' The version text is compared as a string, character by character. "10.29.000000" qualifies,
    ''' and "10.28.000000" itself does not.
    ''' </summary>
    Public ReadOnly Property CanSaveSubtotals() As String
        Get
            'VCS-277
            If (mvarSQVersion > "10.28.000000") Then
                Return True
            End If

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Builds a candidate name of up to six prefix characters followed by a four-digit number. The
    ''' first number whose user space does not yet exist in the library wins.
    ''' </summary>
    Public Function CreateUniqueName(ByVal prefix As String, ByVal library As String, Optional ByVal startingNumber As Integer = 1) As String
        Dim maxNextNumber As Integer = 9999

        Dim newName As String = ""
        Dim ix As Integer

        ' Steps run in order: cut to six characters, uppercase, then drop everything from the
        ' first period. For example, "ab.cdef" becomes "AB".
        prefix = Left(prefix, 6)
        prefix = modCommon.Ucase400(prefix)
        Dim i As Short
        i = InStr(prefix, ".")
        If i > 0 Then
            prefix = prefix.Substring(0, i - 1)
        End If

        ' A leading digit becomes "#", so "1SALES" becomes "#SALES".
        If prefix.Substring(0, 1) Like "[0-9]" Then
            prefix = "#" & Mid(prefix, 2)
        End If


        ' The loop starts at index 1 because the first character was already handled. Replace
        ' swaps every occurrence of a disallowed character, not just the one at ix.
        For ix = 1 To prefix.Length - 1
            Dim c As String = prefix.Substring(ix, 1)
            If c Like "[A-Z0-9$#_.*""§ÆØÅÄÖ£¥ÃÕÑàÐ]" Then
            Else
                prefix = Replace(prefix, c, "_")
            End If

        Next

        For ix = startingNumber To maxNextNumber
            ' PadLeft gives fixed four-digit suffixes, so "#SALES" with startingNumber 12 first
            ' tries "#SALES0012".
            newName = prefix & ix.ToString.PadLeft(4, "0")
            Dim cmd As String = String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) ", library, newName)

            Dim rc As Integer = RunAS400Command(cmd, False)

            ' A nonzero CHKOBJ code means the user space was not found, so the name is free. If
            ' every number up to 9999 exists, the loop ends and the last tried name is returned.
            If rc <> 0 Then
                Exit For
            End If
        Next
        Return newName

    End Function
    ''' <summary>
    ''' An absent or empty registry value gives "*NONE", so callers always receive a non-empty
    ''' library value.
    ''' </summary>
    Public Function GetTemplateLibrary() As String
        Dim sl As String = GetSysDftString(Me.SystemName, "TemplateLibrary")
        If sl.Length = 0 Then
            sl = "*NONE"
        End If

        Return sl

    End Function

    ''' <summary>
    ''' A stored WebUrl value wins. Otherwise the default is built from the system name, port 400
    ''' and the secure path for the customization.
    ''' </summary>
    Public Function GetWebUrl() As String
        Dim url As String = ""
        Dim customization As String = "sequel"

        Try


            url = GetSysDftString(Me.SystemName, "WebUrl")

            If url.Length = 0 Then
                url = String.Format("http://{0}:400/secure/" & customization & "", Me.SystemName)
            End If
        Catch ex As Exception
            'for some reason some users don't have access to modify the registry, thus prevents a successful launch
            url = String.Format("http://{0}:400/secure/" & customization & "", Me.SystemName)
        End Try
        Return url

    End Function
    ''' <summary>
    ''' OpenSubKey returns Nothing when the per-system key does not exist, so the value is only
    ''' written under a key that is already there. A missing key or a refused write is logged, not
    ''' raised.
    ''' </summary>
    Public Sub SaveWebUrl(ByVal url As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & Me.SystemName, True).SetValue("WebUrl", url)
        Catch ex As Exception
            VPConnector.DebugPrint("modRegistry_SaveWebUrl failed", True)
            VPConnector.DebugPrint(url, True)
        End Try

    End Sub

    ''' <summary>
    ''' A missing key, a missing value and any registry exception all give an empty string. Callers
    ''' such as GetTemplateLibrary and GetWebUrl test Length = 0 to pick their defaults.
    ''' </summary>
    Public Function GetSysDftString(ByVal SystemName As String, ByVal ValueKey As String) As String
		'This function gets a string valued regkey under the current user / particular SEQUEL system key

        Dim sReturnValue As String
        Try

            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName)
            If Not key Is Nothing Then
                Dim val As Object = key.GetValue(ValueKey)

                If Not val Is Nothing Then
                    sReturnValue = val.ToString
                Else
                    sReturnValue = ""
                End If


            Else
                'The registry key was not found, therefore exit
                sReturnValue = ""
            End If
        Catch
            sReturnValue = ""
            'The registry key was not found, therefore exit
        End Try
        Return sReturnValue

    End Function


    ''' <summary>
    ''' Works like SaveWebUrl but stores the TemplateLibrary value that GetTemplateLibrary reads
    ''' back. Failures are only logged.
    ''' </summary>
    Public Sub SaveTemplateLibraryByRef(ByVal library As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & Me.SystemName, True).SetValue("TemplateLibrary", library)
        Catch ex As Exception
            VPConnector.DebugPrint("modRegistry_SaveTemplateLibrary failed", True)
        End Try

    End Sub

    ''' <summary>
    ''' Polls Monitor.TryEnter every millisecond and pumps window messages between tries so a UI
    ''' thread stays responsive. It throws once DateDiff reports more than two minutes of waiting.
    ''' The returned Key is meant for a Using block so it is disposed when the call finishes.
    ''' Monitor is re-entrant, so the thread already holding the lock gets straight through.
    ''' </summary>
    Public Function Lock() As Key
        'Wait for shortest response time
        Dim timeOut As Date = Now
        While Not Monitor.TryEnter(_callPgmLockNew)
            If DateDiff(DateInterval.Minute, timeOut, Now) > 2 Then
                Throw New Exception("Call program timeout")
            End If
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        End While

        Return New Key(_callPgmLockNew)

    End Function

    ''' <summary>
    ''' The whole call runs under Lock because the program handle and its parameter slots are shared
    ''' by every caller on this connection.
    ''' </summary>
    Public Sub CallGalrinorRouterx(ByVal PgmParm As String, ByRef PgmReturn As String, Optional ByRef sReturnID As String = "Missing")

        Using Me.Lock

            Dim XlateIn As Byte(), argv(19) As Byte

            Dim rc As Short, RtnMsgID As String
            ' ReDim 512 gives 513 bytes, room for the 256-byte EBCDIC request that the host
            ' overwrites with its reply.
            ReDim XlateIn(512)
            ' Padding to 256 fills the first parameter completely, so no bytes left over from an
            ' earlier request reach the host.
            PgmParm = PgmParm.PadRight(256)

            ConvertToEBCDICBytes(PgmParm, XlateIn, 0)

            Dim temppgmparm As String = New String(" ", 100)
            temppgmparm = ConvertEBCDICarray(XlateIn, 0, 100)
            ' Only the first 100 converted characters are logged, which keeps debug lines short.
            VPConnector.DebugPrint("SEQUELconnection_CallPgm: " & temppgmparm, True)

            ' Add parameter to cwbRc_Program object
            rc = RemoteCommand.cwbRC_SetParm(hRCProgramHandle, 0, 3, 256, XlateIn(0))

            ' The second parameter is a 19-byte return area, left zeroed so a leading zero byte
            ' later means no message came back.
            rc = RemoteCommand.cwbRC_SetParm(hRCProgramHandle, 1, 2, 19, argv(0))


            rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, hRCProgramHandle, VPConnector.Connections.errorHandle)

            If rc <> 0 Then
                VPConnector.DebugPrint(String.Format("SEQUELconnection_CallPgm after cwbRc_CallPgm: rc={0}", rc), True)
            End If
            ' rc then holds the recovery result. Its retry reruns the program on aDataParm and
            ' aReturn, so the request is put there first and the reply is read back from there.
            If rc = 4019 Then
                ConvertToEBCDICBytes(PgmParm, aDataParm, 0)
                rc = ConnectRecovery("")
                Array.Copy(aDataParm, XlateIn, 256)
                Array.Copy(aReturn, argv, 19)
            End If

            If rc <> 0 Then

                ' Err.Description is appended only when a legacy VB error is also pending.
                temppgmparm = "Client access API cwbRC_CallPgm failed."

                If Err.Number <> 0 Then
                    temppgmparm = temppgmparm & vbCr & Err.Description
                End If

            Else
                ' A nonzero first byte means the host wrote a message ID into the return area,
                ' which is read as seven EBCDIC characters.
                If argv(0) > 0 Then
                    RtnMsgID = Space(7)
                    RtnMsgID = ConvertEBCDICarray(argv, 0, 7)
                    RtnMsgID = Trim(RtnMsgID)
                    ' The message ID becomes an error only when the caller left sReturnID at its
                    ' "Missing" default. A caller who passes its own value gets the ID back in
                    ' sReturnID, and nothing is raised.
                    If RtnMsgID <> "" And sReturnID = "Missing" Then
                        temppgmparm = ConvertEBCDICarray(XlateIn, 0, 256)

                        ' The error text joins the message ID with the trimmed 256-byte reply, for
                        ' example "CPF1234 - reply text", followed by a pointer to the job log.
                        temppgmparm = String.Format("{0} - {1}{2}See System i joblog for details.", RtnMsgID, Trim(temppgmparm), vbCr)
                        rc = 9999
                        GoTo ErrorExit
                    End If
                End If

                ' If argv(0) was zero, RtnMsgID was never assigned, so the caller receives Nothing
                ' here.
                sReturnID = RtnMsgID

                Exit Sub
            End If

            ' Only a failed API call reaches this point. It goes through GetError before the
            ' shared raise below, while a host message ID jumps past it to ErrorExit.
            VPConnector.DebugPrint("SEQUELconnection_CallPgmGalrinorRouter ErrorExit", True)
            VPConnector.Connections.GetError(temppgmparm, rc)
ErrorExit:
            VPConnector.DebugPrint(String.Format("SEQUELconnection_CallPgmGalrinorRouter ErrorExit1: {0}", temppgmparm), True)
            ' Return code 6015 is raised as error 1001 with a fixed text, so callers can tell an
            ' empty result apart from other failures.
            If rc = 6015 Then
                VPConnector.DebugPrint("SEQUELconnection_CallPgm ErrorExit1: signalling no records returned.", True)
                Err.Raise(1001, , "No records returned.")
            Else
                Err.Raise(rc, , temppgmparm)
            End If

ReturnExit:
            ConvertEBCDICToString(argv(0), 19)
        End Using
    End Sub
    ''' <summary>
    ''' The first read triggers the load. Because getSequelHosts swallows its own errors, the list
    ''' can be empty or partial, and it is not reloaded afterwards.
    ''' </summary>
    Public ReadOnly Property SequelHosts() As List(Of Data.SEQUELconnection.HostStruct)
        Get
            If mvarSequelHosts Is Nothing Then
                getSequelHosts()
            End If

            Return mvarSequelHosts
        End Get
    End Property
    ''' <summary>
    ''' Returns only the server names, as a plain string array in the same order as SequelHosts.
    ''' </summary>
    Public ReadOnly Property SequelHostsVb6() As String()
        Get
            If mvarSequelHosts Is Nothing Then
                getSequelHosts()
            End If

            Dim array(SequelHosts.Count - 1) As String
            Dim i As Integer = 0

            For Each obj As HostStruct In SequelHosts
                array(i) = obj.Server
                i = i + 1
            Next


            Return array
        End Get
    End Property

	''' <summary>
	''' The match ignores case. A name that is not in the list returns "*ERROR" rather than
	''' throwing.
	''' </summary>
	Public ReadOnly Property SequelHostType(ByVal HostName As String) As String
		Get
            For Each obj As HostStruct In SequelHosts
                If String.Compare(HostName, obj.Server, True) = 0 Then
                    Return obj.ServerType
                End If

            Next
            Return "*ERROR"

		End Get
	End Property
    Private Sub getSequelHosts()
        ' The list is assigned before the query, so the SequelHosts call inside the loop finds it
        ' already set and adds to it instead of starting another load.
        Me.mvarSequelHosts = New List(Of HostStruct)

        ' QTEMP belongs to the host job, so this table only holds what that job session has put
        ' into it.
        Dim sql As String = "SELECT SERVER, SERVERTYPE, CONNECTSTR FROM QTEMP.SEQUELHOST"
        Try
            Dim rs As SEQUEL.Data.Ado.Recordset = Me.ADOConnection2.Execute(sql)

            ' The built-in *SEQUEL and *LOCAL entries, plus *LOCALSYS when syntax is enabled, are
            ' added unless the default authority check is "*ADS". They are added only after the
            ' query succeeds, so a failed query leaves the list empty.
            If Me.DftAuthChk <> "*ADS" Then
                Me.mvarSequelHosts.Add(New HostStruct("*SEQUEL", "*ISERIES", ""))
                Me.mvarSequelHosts.Add(New HostStruct("*LOCAL", "*ISERIES", ""))
                If Me.SyntaxEnabled Then
                    Me.mvarSequelHosts.Add(New HostStruct("*LOCALSYS", "*ISERIES", ""))
                End If
            End If


            While Not rs.EOF
                ' Table rows whose server begins with "*" are skipped, so the table cannot add to
                ' or duplicate the built-in special names.
                If (rs.Fields("SERVER")).ToString.StartsWith("*") Then

                Else
                    SequelHosts.Add(New HostStruct(CStr(rs.Fields("SERVER")), CStr(rs.Fields("SERVERTYPE")), CStr(rs.Fields("CONNECTSTR"))))
                End If

                rs.MoveNext()
            End While
            rs.Close()
        Catch ex As Exception
            Dim Err As String
            Err = "Error in getSequelHosts"
            VPConnector.DebugPrint(Err, True)
            Err = ex.Message
            VPConnector.DebugPrint(Err, True)
        End Try
    End Sub
    ''' <summary>
    ''' One host entry: its server name, its server type as returned by SequelHostType, and the
    ''' connection string taken from the CONNECTSTR column.
    ''' </summary>
    Public Structure HostStruct
        Public Server As String
        Public ServerType As String
        Public connectstr As String
        Public Sub New(ByVal Server As String, ByVal ServerType As String, ByVal connectstr As String)
            Me.Server = Server
            Me.ServerType = ServerType
            Me.connectstr = connectstr
        End Sub
    End Structure
    ''' <summary>
    ''' Each objArray entry is a command string parsed for /V (view name) and /# (object index).
    ''' Every object named there is loaded for a moment, and its variables that have no value are
    ''' copied once, by name, into a shared view object called order. The user is then prompted a
    ''' single time for all of them. varArray, when given, lines up with objArray by index and holds
    ''' tab-separated names of variables the caller already supplies.
    ''' </summary>
    Public Function combinePrompts(ByVal objArray() As String, Optional ByVal formHwnd As Integer = 0, Optional ByRef success As Boolean = False, Optional ByVal varArray As Object = Nothing) As SEQUELobject
        Dim sql As String = ""
        Dim userdeffld As Short
        Dim vlp_object As SEQUELobject
        Dim order As SEQUELobject
        order = New SEQUELobject
        Dim oneobject As String = ""
        Dim parm As String = ""
        Dim sObjectId As String = ""
        Dim alias_Renamed As String = ""
        Dim object_Renamed As String = ""
        Dim andor As String = ""
        Dim userLib As String = ""
        Dim ObjectID As String = ""
        Dim RecSel As String = ""
        Dim SELfld As String = ""
        Dim UDptr As String = ""
        Dim VPTobjectIndex As Integer
        Dim prompted As Boolean

        ' order is added to the connection's SEQUELobjects collection, so the merged object is
        ' registered like any other view.
        order = Me.SEQUELobjects.Add("", "", SEQUELobject.ObjectTypeEnum.View)
        Dim i As Integer
        For i = 0 To objArray.Length - 1
            Try
                If String.IsNullOrEmpty(objArray(i)) Then
                    Continue For
                End If
                oneobject = String.Format(" {0} ", objArray(i).Trim)
                Dim userPassedVars As New List(Of String)
                If Not varArray Is Nothing AndAlso varArray(i).ToString.Length > 0 Then
                    userPassedVars.AddRange(varArray(i).ToString.Split(ControlChars.Tab))
                End If
                Do While GetAParm(oneobject, parm, sObjectId) <> 0 'Get next parm from command string
                    sObjectId = Replace(sObjectId, vbCrLf, "") & ""
                    Select Case parm
                        Case "/V"
                            ParseViewName(sObjectId, userLib, object_Renamed, alias_Renamed, formHwnd)
                            If Len(userLib) = 0 Then
                                userLib = VPConnector.Connections.DefaultSystem
                            End If
                            If Len(UDptr) = 0 Then
                                UDptr = "DisplaySEQUELobject"
                            End If
                        Case "/#"
                            VPTobjectIndex = CInt(sObjectId)
                        Case Else
                    End Select
                Loop
                Try
                    ' The loaded object passes its database and syntax on to order, so the last
                    ' object processed decides these values.
                    vlp_object = Me.SEQUELobjects.Add(object_Renamed, alias_Renamed, SEQUELobject.ObjectTypeEnum.Unknown)
                    order.DataBase = vlp_object.DataBase
                    order.Syntax = vlp_object.Syntax
                Catch ex As Exception
                End Try

                If vlp_object Is Nothing Then Continue For

                vlp_object.VPTobjectIndex = VPTobjectIndex

                ' An object without variables is skipped before its removal below, so it stays
                ' loaded and vlp_object still points to it afterwards.
                If vlp_object.SEQUELvariables.count = 0 Then
                    Continue For
                End If
                For Each variablevlp As SEQUELvariable In vlp_object.SEQUELvariables
                    If variablevlp.VariableValue.Length = 0 Then
                        'This variable does not have a value - if any variable does not have a value then the user will be prompted for all variables that do not have values
                        Dim found As Boolean = False

                        ' Names passed by the caller are compared with the variable name minus its
                        ' first character, and matches are left out of the prompt.
                        If userPassedVars.Count > 0 AndAlso userPassedVars.Contains(variablevlp.VariableName.Substring(1)) Then
                            Continue For
                        End If

                        For Each variableorder As SEQUELvariable In order.SEQUELvariables
                            If variablevlp.VariableName = variableorder.VariableName Then
                                found = True
                            End If
                        Next

                        If found = False Then
                            order.SEQUELvariables.Add(variablevlp.VariableName, variablevlp.VariableType, variablevlp.Length, variablevlp.PromptText, variablevlp.DefaultValue, variablevlp.IntegrityRule, variablevlp.OmitLeading, variablevlp.OmitTrailing, variablevlp.ExtendedHelp, False, "")

                            ' A date variable brings its object's execution date formats into
                            ' order, so the prompted dates are formatted the way that object
                            ' expects.
                            If variablevlp.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                                If order.ExecDateFmt <> vlp_object.ExecDateFmt Then
                                    order.ExecDateFmt = vlp_object.ExecDateFmt
                                    order.ExecDateFmtA = vlp_object.ExecDateFmtA
                                End If
                            End If
                        End If
                    End If
                Next
                ' The temporary object is removed after its variables are copied, so only order
                ' stays in the collection.
                vlp_object.SEQUELconnection.SEQUELobjects.Remove(vlp_object.ObjectID)
                vlp_object = Nothing
            Catch ex As Exception
                ' Any error while handling an entry abandons the whole merge and returns Nothing.
                order = Nothing
                Return order
            End Try
        Next i
        Try
            If order.SEQUELvariables.count = 0 Then
                prompted = True
                success = True
            Else
                ' The statement is built only to reference every variable, such as "and &X=&X", so
                ' the prompt finds them all. It always evaluates true.
                sql = "select 1 from sqlexec where 1=1 "
                For Each variableorder As SEQUELvariable In order.SEQUELvariables
                    sql = sql & " and " & "&" & variableorder.VariableName & "=" & "&" & variableorder.VariableName
                Next
                order.sqlStmt = sql

                prompted = order.SEQUELvariables.ShowPrompt(False, False, False, formHwnd, False)
                success = prompted
            End If
        Catch ex As Exception
            'Add no translation
            VPConnector.Connections.Terminate()
            order = New SEQUELobject
            order.ObjectText = ex.Message
            Return order
        End Try

        ' A cancelled prompt returns a fresh empty object. EmailSubject is set only when the last
        ' object handled had no variables, because vlp_object stays set only in that case.
        If Not prompted Then
            'NL-27 if users cancels the prompting or no variables exist, empty out the SEQUELobject
            'so the email template doesn't send out the report.
            order = New SEQUELobject
            If vlp_object IsNot Nothing Then
                If vlp_object.SEQUELvariables.count = 0 Then
                    order.EmailSubject = "Variables Count is Zero"
                End If
            End If
        End If

        Return order

    End Function

    ''' <summary>
    ''' Sends a fixed-width record on the data queue first: server 18, user 18 and password 200
    ''' characters, 236 in total. The host program is then called with the same key, and the order
    ''' matters. Success means the returned parameter starts with "SETHOST".
    ''' </summary>
    Public Function OverrideSequelHostsFile(ByVal server As String, ByVal user As String, ByVal pwd As String, ByRef rtnmsg As String) As Boolean
        sDQKey = "SETHOST"
        Dim msg As String = server.PadRight(18) & user.PadRight(18) & pwd.PadRight(200)
        DQSndRcv("S", sDQKey, msg, False)
        PgmParm = "SETHOST"
        Try
            Me.CallPgm("Missing")
        Catch ex As Exception
            rtnmsg = ex.Message
            Return False
        End Try
        ' The first 256 characters of the returned program parameter are checked, so any other
        ' reply is reported as a connection error.
        Dim res As String = Me.GetPgmParm(256)
        If res.StartsWith("SETHOST") Then
            Return True
        Else
            rtnmsg = "Error connecting to datasource."
            Return False
        End If
    End Function
    ''' <summary>
    ''' Uses the same queue-then-call pattern as OverrideSequelHostsFile. The record holds server
    ''' 18, environment 128, role 128, user 18, connection string 500 and password 200 characters,
    ''' 992 in total. Failures are only logged, and the caller sees False.
    ''' </summary>
    Public Function SetJdeEnvironmentAndRole(ByVal server As String, ByVal user As String, ByVal pwd As String, ByVal jdeEnv As String, ByVal jdeRole As String, ByVal jdeconstr As String) As Boolean
        sDQKey = "SETJDEHOST"
        Dim msg As String = server.PadRight(18) & jdeEnv.PadRight(128) & jdeRole.PadRight(128) & user.PadRight(18) & jdeconstr.PadRight(500) & pwd.PadRight(200)
        DQSndRcv("S", sDQKey, msg, False)
        PgmParm = "SETJDEHOST"
        Dim errmessage As String
        Try
            Me.CallPgm("Missing")
        Catch ex As Exception
            errmessage = ex.Message
            VPConnector.DebugPrint(errmessage, True)
            Return False
        End Try
        Dim res As String = Me.GetPgmParm(256)
        If res.StartsWith("SETJDEHOST") Then
            Return True
        Else
            errmessage = "Error setting JDE Environment and Role."
            VPConnector.DebugPrint(errmessage, True)
            Return False
        End If
    End Function
End Class
