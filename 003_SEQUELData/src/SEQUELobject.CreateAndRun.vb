' Creates host-side application and table objects, streams their definitions, reads object
' information and runs objects. Definitions go to the host in chunks, either as file bytes or as
' string pieces, through a data queue named by the padded object name plus a suffix such as
' RPTDEF, TBLDEF or APPDEF. A fixed-width command string is then placed in PgmParm and CallPgm is
' invoked. The reply is parsed by position: a marker at character 8 that later feeds GetExitMsg,
' and a message id at characters 32–35 that decides success. Run and RunNow pick the view and
' library to execute against and assemble attributes and variables before handing off. Script
' results can also be written to a side file for OLE DB callers.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Newtonsoft.Json
Imports System.Text.Encoding
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Public Class SEQUELobject
	Inherits System.MarshalByRefObject
	
	'Joins and Views
	
	'Base Table Info

    'database profiler variables

    Private Overloads Function GetObjectInfo(ByRef sObject As String, ByRef sInfoType As String) As String
        Dim ipos As Short
        Dim Sample As String
        ' FixedLengthString pads short values with spaces and truncates long ones, so every field
        ' sent to the host stays exactly 10 characters wide.
        Dim Library As New VB6.FixedLengthString(10)
        Dim ObjectName As New VB6.FixedLengthString(10)
        Dim sReturn As String
        Dim ipc As String
        Dim buf As String

        With SQConnection
            ' Run-timing info is answered locally with "0" when the host version string compares,
            ' as text, at or below the first version that supports it, or when the object is still
            ' being created.
            If sInfoType = "RUNFIRST" Or sInfoType = "RUNFINISH" Then
                'First version this info in supported.
                If .SEQUELVersion <= "08.04.000336" Or mvarObjectName = "*CREATE" Then
                    GetObjectInfo = "0" 'Should return zero for no size
                    Exit Function
                End If
            End If
            ' sObject is read as a 10-character library followed by a 10-character object name.
            Library.Value = Left(sObject, 10)
            ObjectName.Value = Mid(sObject, 11, 10)
            ' The parameter is a 10-character command, then library, object and info type, with
            ' trailing blanks.
            ipc = "GETOBJI   " & Library.Value & ObjectName.Value & sInfoType & Space(10)
            Dim waitStart As Date = VB.DateAndTime.Now
            ' Only one host program call may use the shared parameter area at a time. This spins
            ' on the connection's lock, pumping UI messages so the form stays responsive, and
            ' gives up with an exception once more than two minutes have passed.
            Do While Not Threading.Monitor.TryEnter(SQConnection._callPrmLock)
                'Wait until all previous as400 calls are complete and we have a turn to use the call command
                If DateDiff(DateInterval.Minute, waitStart, VB.DateAndTime.Now) > 2 Then
                    Throw New Exception("Call program timeout")
                End If
                System.Threading.Thread.Sleep(1)
                Application.DoEvents()
            Loop
            ' The Finally ensures the lock is released even when CallPgm throws; otherwise every
            ' later caller would spin until its own timeout.
            Try
                'Get the object info as requested
                .PgmParm = ipc
                .CallPgm("Missing")
                ipc = .PgmReturn
            Finally
                Try
                    ' A failure to release the lock is only reported in a message box, not
                    ' rethrown.
                    Threading.Monitor.Exit(SQConnection._callPrmLock)
                Catch ex As Exception
                    MessageBox.Show("Error exiting thread in: GetObjectInfo")
                End Try
            End Try

            Select Case sInfoType
                Case "RUNFIRST", "RUNFINISH"
                    ' The reply holds a 3-digit length followed by the value. For example,
                    ' "00512345" gives ipos 5 and returns "12345".
                    buf = .GetPgmParm(10) 'Get the length off the pgm parm
                    ' The length is parsed only when the first character is non-blank; otherwise
                    ' ipos stays 0 and "0" is returned.
                    If Left(buf, 1) > " " Then
                        ipos = CShort(Left(buf, 3))
                    End If
                    If ipos > 0 Then
                        GetObjectInfo = RTrim(Mid(buf, 4, ipos))
                    Else
                        GetObjectInfo = "0"
                    End If

                Case "TEXT"
                    ' The full 128 characters are returned untrimmed.
                    sReturn = .GetPgmParm(128) 'Get the 1 - 128
                    GetObjectInfo = sReturn

                Case Else
                    ' Other info types are read from a data queue named by the library plus a
                    ' suffix; the two long type names map to 6-character suffixes.
                    Select Case sInfoType
                        Case "PDFOVRLAY"
                            Sample = Library.Value & "PDFOVR"
                        Case "SUBTOTALS"
                            Sample = Library.Value & "SUBTOT"
                        Case Else
                            Sample = Library.Value & sInfoType
                    End Select
                    sReturn = ""
                    SQConnection.DQSndRcv("R", Sample, sReturn, False)
                    ' Receives repeat until an empty entry arrives, and the pieces are
                    ' concatenated in order. If the very first receive is empty, buf is never
                    ' assigned and Nothing is returned.
                    Do While lenb(sReturn) > 0
                        buf = buf & sReturn
                        SQConnection.DQSndRcv("R", Sample, sReturn, False)
                    Loop
                    GetObjectInfo = buf
            End Select
        End With
    End Function

    ''' <summary>
    ''' Streams the local report definition file to the host queue named by the 10-character report
    ''' name plus "RPTDEF".
    ''' </summary>
    Protected Sub CreateReportCXfer(ByRef sReport As String)
        Dim ipc As String
        Dim IFile As Integer
        Dim ilen As Integer
        Dim i As Integer
        Dim Data(SQConnection.DQDataLength - 1) As Byte
        Dim NoData As Boolean
        Dim FileOpened As Boolean

        ' Errors are recorded in mvarErrComm and logged, and the file is closed; the error is not
        ' raised to the caller.
        On Error GoTo vbErrorHandler

        mvarErrComm = ""
        ipc = sReport & Space(10)
        ipc = Left(ipc, 10) & "RPTDEF"
        ' Flushing first removes leftover entries, so the host reads only this transfer.
        SQConnection.DQFlush(ipc)
        IFile = FreeFile()
        FileOpen(IFile, ReportDefFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileOpened = True
        NoData = True
        ilen = LOF(IFile)
        i = SQConnection.DQDataLength
        ' Each pass sends at most DQDataLength bytes, and the last pass is sized to what remains.
        ' With DQDataLength 1000 and a 2500-byte file, the passes send 1000, 1000 and 500 bytes. A
        ' file of exactly 2000 bytes ends on its second pass, and an empty file sends one
        ' zero-length entry.
        Do 'Start read records and transfer.
            If ilen > SQConnection.DQDataLength Then
                ReDim Data(SQConnection.DQDataLength - 1)
            Else
                ReDim Data(ilen - 1)
            End If
            FileGet(IFile, Data)
            If ilen <= SQConnection.DQDataLength Then
                NoData = False
                i = ilen
            End If
            SQConnection.DQSndRcvBin("S", ipc, Data, i, False)
            ilen = ilen - SQConnection.DQDataLength
        Loop While NoData 'Until No types left.
        If FileOpened Then FileClose(IFile)
        Exit Sub
vbErrorHandler:
        mvarErrComm = String.Format("SEQUELObject_CreateReportCXfer error: {0} {1}", Err.Number, Err.Description)
        DebugPrint(mvarErrComm, True)
        If FileOpened Then FileClose(IFile)
    End Sub

    Public Overloads Sub ReleaseReportDataBase(Optional ByRef sMember As String = " ")

    End Sub


	''' <summary>
	''' Sends mvarAppDefinition to the "APPDEF" queue of the object, then asks the host to create
	''' the application with CRTSQLAPP. Returns True only when no message id comes back.
	''' </summary>
	Public Overloads Function CreateApplication(ByVal slib As String, ByVal sObj As String,  ByRef sErr As String) As Boolean
		Dim Library As New VB6.FixedLengthString(10)
		Dim ObjectName As New VB6.FixedLengthString(10)
		Dim buf As String
		Dim sChunk As String
		
		Dim sText As String
		
		Dim Qualified As String
		Dim sMsgId As String
		Dim iplen As Short
        Dim ipos As Short
        Dim istart As Short
		Dim ipc As String
		
        Dim rtn As Boolean
		On Error GoTo vbErrorHandler

		With SQConnection
			' Only the object name forms the queue name; the library is not part of it.
			ObjectName.Value = sObj
			buf = ObjectName.Value & "APPDEF"
			.DQFlush(buf)
			iplen = 2000
			ipos = Len(mvarAppDefinition)
			' The definition is cut into 2000-character pieces, and the last piece is shortened. A
			' 4500-character definition sends pieces starting at 1, 2001 and 4001, the last being
			' 500 long. An empty definition sends nothing.
			For istart = 1 To ipos Step 2000
				If (ipos - istart) < 2000 Then iplen = CShort((ipos - istart) + 1)
				sChunk = Mid(mvarAppDefinition, istart, iplen)
				.DQSndRcv("S", buf, sChunk, False)
			Next istart
			
			' assemle the CRTSQLAPP command
			Qualified = PadQName(slib, sObj)
			' The qualified name is followed by six 10-character fields (view, view library,
			' option file, its library, member, public authority) and the 50-character object
			' text.
			ipc = "CRTSQLAPP " & Qualified & Left(mvarViewName & Space(10), 10) & Left(mvarViewLibrary & Space(10), 10) & Left(mvarOptFileName & Space(10), 10) & Left(mvarOptFileLibrary & Space(10), 10) & Left(mvarOptFileMember & Space(10), 10) & Left(mvarViewPubAut & Space(10), 10) & Left(mvarObjectText & Space(50), 50)
			.PgmParm = ipc
			.CallPgm("Missing")
			
			ipc = .PgmReturn
			
			' The 9-character marker is kept only when present. GetExitMsg later uses it to fetch
			' the host message for this call.
			If Mid(ipc, 8, 1) > vbNullChar Then
				mvarMrkValue = "         "
				mvarMrkValue = Mid(ipc, 8, 9)
			End If
			
			buf = .GetPgmParm(35)
			' A blank message id at positions 32–35 means success. Anything else is reported
			' through the exit message stored in sErr.
			sMsgId = Mid(buf, 32, 4)
			If sMsgId <> "    " Then
				rtn = False
				sErr = .GetExitMsg(mvarMrkValue, "")
			Else
				rtn = True
			End If
			' Remarks are double-quoted before being stored, and the extended text is saved only
			' after a successful create.
			If rtn Then
				mvarAppReadOnly = False
				If lenb(mvarObjectRemarks) > 0 Then
					sText = mvarObjectRemarks
					sText = QuoteDouble(sText)
					ChangeObjectInformation(slib, sObj, sText)
				End If
				SaveExtendedText(mvarObjectText, slib, sObj)
			End If
		End With
		CreateApplication = rtn
		Exit Function
' Any runtime error returns False with a generic message that points to the job log.
vbErrorHandler: 
		CreateApplication = False
		sErr = "Something unexpected happened while trying to save the application object. Please look at the joblog for further information."
	End Function

	Public Overloads Function CreateTable(ByVal slib As String, ByVal sObj As String, ByRef sErr As String) As Boolean
		Dim Msg As String
		Dim isOK As Boolean
		Dim ipc As String
		Dim idel As Short
		Dim mCol As Object
		Dim buf As String
		' Client tables are built by the host program from a transferred definition. All other
		' types are rebuilt by deleting the object and replaying the stored table commands.
		Select Case mvarObjectType
			Case ObjectTypeEnum.ClientTable
				CreateTableCXfer(sObj)
				' The definition is sent as SQL, or as variable and attribute data when variables
				' exist.
				If RunUsingSQL Then
					AssembleSQL(sObj, True, "")
				Else
					If SEQUELvariables.count > 0 Then
						AssembleSetVar(sObj)
						AssembleAttr(sObj, False)
					End If
				End If
				AssembleTblDS(sObj, "CRTTBL")
				ipc = "CRTSQLTBLC" & PadQName(slib, sObj)
				' The view passed to CRTSQLTBLC is resolved from the library list, from the
				' script's temporary view in QTEMP, or from the stored view and library, in that
				' order of preference.
				If mvarViewLibL Then
					ipc = ipc & Left(mvarViewName & Space(10), 10) & "*LIBL     "
				Else
					If mvarScriptName <> "" Then
						ipc = ipc & Left(mvarScriptViewTempViewName & Space(10), 10) & Left("QTEMP" & Space(10), 10)
					Else
						ipc = ipc & Left(mvarViewName & Space(10), 10) & Left(mvarViewLibrary & Space(10), 10)
					End If
				End If
				
				With SQConnection
					.PgmParm = ipc
					.CallPgm("Missing")
					ipc = .PgmReturn
					If Mid(ipc, 8, 1) > vbNullChar Then
						mvarMrkValue = "         "
						mvarMrkValue = Mid(ipc, 8, 9)
					End If
					
					buf = .GetPgmParm(35)
					Msg = Mid(buf, 32, 4)
					If Msg <> "    " Then
						isOK = False
					Else
						isOK = True
					End If
				End With
				' For a script-based table, CHGTBLD links the new table to its script. A True
				' result from RunAS400Command is treated as an error here but is only logged; isOK
				' is not changed.
				If isOK = True AndAlso lenb(mvarScriptName) > 0 Then
					ipc = "CHGTBLD TABLE(" & slib & "/" & sObj & ") "
					ipc = ipc & "VIEW(" & mvarScriptLibrary & "/" & mvarScriptName & ") "
					If Me.SEQUELconnection.RunAS400Command(ipc, False) Then
						Msg = "Error in CreateTable command: " & ipc
						DebugPrint(Msg, True)
					End If
				End If
			Case Else
				isOK = True
				sErr = Nothing
				' An existing object is removed first. Result 6013 with a CPF2189 error text stops
				' at once; CreateTable was never assigned, so the function returns False.
				idel = DeleteSequelObject(slib, sObj)
				If idel = 6013 Then
					If Left(VPConnector.Connections.errorText, 7) = "CPF2189" Then
						isOK = False
						sErr = "You do not have proper authorization to change this table."
						Exit Function
					End If
				End If
				'Loop through the create comands and run them in proper order as in create table.
				For	Each	mCol In mvarTableCommands
					buf = CStr(mCol)
					If Left(buf, 2) <> "/*" Then
						If Left(buf, 6) = "TBLCRT" Then
							buf = buf & " TABLE" & "(" & slib & "/" & sObj & ")"
						ElseIf Left(buf, 6) = "TBLDEF" Then 
							buf = buf & " KEYFLDCNT(" & mvarTableKeyCount & _
							") POOLNBR(" & mvarTablePoolCount & ")"
							If SQConnection.multiPlatformCapable = True Then _
							buf = buf & " SERVER(" & mvarDatabase & ")"
							If SQConnection.SyntaxEnabled = True Then _
							buf = buf & " SYNTAX(" & mvarSyntax & ")"
						End If
						' RunCommand returning True counts as a failure. The failing command is
						' added to sErr and the remaining commands still run.
						If RunCommand(buf) Then
							sErr = sErr & buf & vbNewLine
							isOK = False
						End If
					End If
				Next mCol
				' Any failed command deletes the partly built object.
				If isOK = False Then
					idel = DeleteSequelObject(slib, sObj)
				Else
					' Under Option Strict Off this reads as "type is not ClientReport". Report
					' types keep their type, and every other type becomes Table.
					If mvarObjectType = ObjectTypeEnum.ClientReport = False Then
						If mvarObjectType <> ObjectTypeEnum.HostReport Then _
						mvarObjectType = ObjectTypeEnum.Table
					End If
				End If
		End Select
		' Remarks are applied whether or not the create succeeded, except on names starting with
		' SQLE, the prefix Run uses for its temporary views.
		If Left(sObj, 4) <> "SQLE" And lenb(mvarObjectRemarks) > 0 Then
			mvarTableReadOnly = False
			buf = mvarObjectRemarks
			buf = QuoteDouble(buf)
			ChangeObjectInformation(slib, sObj, buf)
		End If
		If isOK Then
            checkPDFoverlay(slib, sObj)
            SaveExtendedText(mvarTableText, slib, sObj)
		End If
		CreateTable = isOK
	End Function
	
	''' <summary>
	''' Uses the same chunked transfer as CreateReportCXfer, for TableDefFile on the "TBLDEF" queue.
	''' </summary>
	Private Sub CreateTableCXfer(ByRef sTable As String)
		Dim iplen As Integer
		Dim ifile As Integer
		Dim buf As String
		Dim Data(SQConnection.DQDataLength - 1) As Byte
		Dim NoData As Boolean
		Dim FileOpened As Boolean
		On Error GoTo CloseFile
		
		buf = sTable & Space(10)
		buf = Left(buf, 10) & "TBLDEF"
		
		SQConnection.DQFlush(buf)
		ifile = FreeFile()
		FileOpen(ifile, TableDefFile, OpenMode.Binary, OpenAccess.Read)
		FileOpened = True
		NoData = True
		iplen = LOF(ifile)
		Dim i As Integer
		i = SQConnection.DQDataLength
		Do 'Start read records and transfer.
			If iplen > SQConnection.DQDataLength Then
				ReDim Data(SQConnection.DQDataLength - 1)
			Else
				ReDim Data(iplen - 1)
			End If
			FileGet(ifile, Data)
			If (iplen <= SQConnection.DQDataLength) Then
				NoData = False
				i = iplen
			End If
			SQConnection.DQSndRcvBin("S", buf, Data, i, False)
			iplen = iplen - SQConnection.DQDataLength
		Loop While NoData 'Until No types left.
' Normal completion falls through to this label as well. On the error path the captured exception
' is rethrown after the file is closed.
CloseFile:
		Dim ex As Exception = Err.GetException()
		If FileOpened Then FileClose(ifile)
		If ex IsNot Nothing Then Throw ex
	End Sub
	
	''' <summary>
	''' Prepares the view for execution, then runs it through RunAsyncVRT against "library/view".
	''' Gives back the return code as the result and the target through ReturnData.
	''' </summary>
	Public Overloads Function RunNow(ByVal sLib As String, ByVal sView As String, ByRef ReturnData As String) As Object
		Dim Target As String
        Dim retCode As RequestReturnCodes
		Target = sLib & "/" & sView
        ' And binds tighter than Or, so ScriptView alone is enough. The HostReport exclusion
        ' applies only to the SQLSCRV base type.
        If ScriptView = True _
          Or mvarBaseObjectType = "SQLSCRV" _
          And ObjectType <> SEQUELObject.ObjectTypeEnum.HostReport Then
            ScriptViewResolveResult()
            viewName = ScriptViewTempViewName
            ViewLibrary = "QTEMP"
        End If
		AssembleAttr(sView, False)
		If SEQUELvariables.count > 0 Then AssembleSetVar(sView)
        RunAsyncVRT(retCode, Target)
        ReturnData = Target
        RunNow = retCode
	End Function
	''' <summary>
	''' Chooses the library and view to run against, assembles attribute and variable data, and then
	''' delegates to RunAction. For CloseODP all of this preparation is skipped, and RunAction
	''' receives unset names.
	''' </summary>
	Public Function Run(Optional ByRef EventTarget As Integer = 0, Optional ByVal ScriptViewResolveResult As Boolean = False) As Boolean
        Dim sTempViewName, sTempViewLibrary As String
        If mvarObjectAction <> ObjectActionEnum.CloseODP Then
            If ScriptViewResolveResult = False Then
                ' Same precedence as in RunNow. The script result is resolved into a QTEMP view
                ' only for running or PC-save actions.
                If ScriptView = True _
                  Or mvarBaseObjectType = "SQLSCRV" _
                  And ObjectType <> SEQUELObject.ObjectTypeEnum.HostReport Then

                    Select Case mvarObjectAction
                        Case ObjectActionEnum.RunObject, _
                            ObjectActionEnum.PCSave, _
                            ObjectActionEnum.PCSaveExcelAddIn
                            Me.ScriptViewResolveResult()
                            viewName = ScriptViewTempViewName
                            ViewLibrary = "QTEMP"
                    End Select
                End If
            End If

            If RunUsingSQL = True Then
                ' The temporary name comes from whole seconds since midnight; a Timer of 3725.4
                ' gives "SQLE3725".
                sTempViewName = "SQLE" & Int(DateAndTime.Timer)
                sTempViewLibrary = "QTEMP"
                ' If the view cannot be created, listeners get CreateViewFailed and Run returns
                ' False without calling RunAction.
                If CrtView("QTEMP", sTempViewName, True) = False Then
                    Try
                        RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.CreateViewFailed, mvarMrkValue, EventTarget})
                    Catch ex As Exception
                        'ignore
                    End Try

                    Exit Function
                End If


                ' For view-like results the object switches to the temporary view. The view name
                ' is replaced only when empty or when it is itself an earlier SQLE name.
                If ObjectReturnType = ObjectTypeEnum.View Or ObjectReturnType = ObjectTypeEnum.ClientReport Or ObjectReturnType = ObjectTypeEnum.ClientTable Then
                    mvarObjectName = sTempViewName
                    mvarObjectLibrary = sTempViewLibrary
                    If mvarViewName = "" Or Left(mvarViewName, 4) = "SQLE" Then
                        mvarViewName = mvarObjectName
                        mvarViewLibrary = mvarObjectLibrary
                    End If
                Else
                    sTempViewName = ObjectName
                    sTempViewLibrary = ObjectLibrary
                End If

            Else
                'use temp view or base table depending on the temp view in QTEMP
                If mvarScriptViewTempViewName.Length = 0 Then
                    ' With no script temporary view, the object itself is run.
                    sTempViewName = ObjectName
                    sTempViewLibrary = ObjectLibrary
                Else
                    sTempViewName = mvarScriptViewTempViewName
                    sTempViewLibrary = "QTEMP"
                End If
            End If
            If ObjectReturnType <> ObjectTypeEnum.script Then
                ' Client reports not run through SQL prefer the table, then the script's temporary
                ' view, then the stored view.
                If ObjectReturnType = ObjectTypeEnum.ClientReport And RunUsingSQL = False Then
                    If lenb(mvarTableName) > 0 Then
                        sTempViewName = mvarTableName
                        sTempViewLibrary = mvarTableLibrary
                    ElseIf lenb(mvarScriptViewTempViewName) > 0 Then
                        sTempViewName = mvarScriptViewTempViewName
                        sTempViewLibrary = "QTEMP"
                    Else
                        sTempViewName = mvarViewName
                        sTempViewLibrary = mvarViewLibrary
                    End If
                End If
                If ObjectReturnType = ObjectTypeEnum.ClientTable And RunUsingSQL = False Then
                    sTempViewName = mvarViewName
                    sTempViewLibrary = mvarViewLibrary
                End If
                ' For host-side output actions under SQL, the statement is rebuilt against the
                ' object's own name.
                If RunUsingSQL And (mvarObjectAction = ObjectActionEnum.ASEmail Or _
                  mvarObjectAction = ObjectActionEnum.ASOutDoc Or _
                  mvarObjectAction = ObjectActionEnum.ASOutfile Or _
                  mvarObjectAction = ObjectActionEnum.ASOutTable Or _
                  mvarObjectAction = ObjectActionEnum.ASPrint) Then
                    AssembleSQL(ObjectName, True, "")
                    AssembleAttr(ObjectName, False)
                Else
                    AssembleAttr(sTempViewName, False)
                    If SEQUELvariables.count > 0 Then
                        AssembleSetVar(sTempViewName)
                    End If
                End If
            Else 'Some variable info needed on scripts.
                If SEQUELvariables.count > 0 Then
                    AssembleSetVar(sTempViewName)
                    ' Field-level date and time formats are switched to Job only while script
                    ' attributes are assembled, then restored, so the object's settings are
                    ' unchanged afterwards.
                    Dim ExecDateFormatSaved As SEQUELobject.ExecDateFormatEnum
                    Dim ExecTimeFormatSaved As SEQUELobject.ExecTimeFormatEnum
                    ExecDateFormatSaved = ExecDateFmt
                    ExecTimeFormatSaved = ExecTimeFmt
                    If ExecDateFmt = SEQUELobject.ExecDateFormatEnum.Field Then _
                      ExecDateFmt = SEQUELobject.ExecDateFormatEnum.Job
                    If ExecTimeFmt = SEQUELobject.ExecTimeFormatEnum.Field Then _
                      ExecTimeFmt = SEQUELobject.ExecTimeFormatEnum.Job
                    AssembleAttr(sTempViewName, False)
                    ExecDateFmt = ExecDateFormatSaved
                    ExecTimeFmt = ExecTimeFormatSaved
                End If
            End If
        End If
        DebugPrint(String.Format("SEQUELObject.RUN Action:{0} Object: {1}/{2}", mvarObjectAction, Trim(ObjectLibrary), ObjectName), True)
        If ObjectReturnType <> ObjectTypeEnum.script Then
            DebugPrint(String.Format("SEQUELObject.RUN sqlStmtMerged: {0}", sqlStmtMerged), True)
        End If
        Run = RunAction(EventTarget, sTempViewLibrary, sTempViewName)
    End Function

	
	''' <summary>
	''' Writes a result file named PCFileName plus "X" in ASCII, replacing any existing file. For
	''' tables and views the first lines are tab-separated column types and column names; other
	''' types get OLEDBOK or OLEDBERROR. The result text follows.
	''' </summary>
	Public Sub saveOLEDBinfo(ByRef ReturnCode As RequestReturnCodes, ByRef returnData As String)
        Dim outFileName As String = PCFileName & "X"
        Dim header1 As String = ""
        Dim value As String = ""
        Dim theData As String = ""
        Dim colInfo As String = ""
        Dim returnCodeInfo As String 'return message from exit program
        Dim resultText As String

        Select Case ObjectReturnType
            Case ObjectTypeEnum.Table, ObjectTypeEnum.View
                Dim cnt As Integer
                ' With no report columns the file is marked OLEDBERROR.
                If ReportColumns.count(False) > 0 Then
                    For cnt = 1 To ReportColumns.count(False)
                        If cnt > 1 Then
                            header1 = header1 & vbTab
                            colInfo = colInfo & vbTab
                        End If
                        header1 = header1 & (ReportColumns.Item(cnt, False).ColumnTypeA)
                        ' Each column is named by its alias, else its alternate name, else its
                        ' column name.
                        value = ReportColumns.Item(cnt, False).ColumnAlias
                        If value = "" Then value = ReportColumns.Item(cnt, False).ColumnAltName
                        If value = "" Then value = ReportColumns.Item(cnt, False).ColumnName
                        colInfo = colInfo & value
                    Next
                    theData = header1 & vbCrLf _
                        & colInfo
                Else
                    theData = "OLEDBERROR"
                End If

                Select Case ReturnCode
                    Case RequestReturnCodes.EndOfFile, RequestReturnCodes.Normal,
                        RequestReturnCodes.MaxRecordsReached
                        ' On success the last host message is shown from character 22 onward,
                        ' after the destination file name.
                        returnCodeInfo = SQConnection.GetExitMsg("*LAST", "")
                        resultText = Trim(Me.ObjectName) & " results written to " & vbCrLf & PCFileName
                        resultText = resultText & vbCr & Mid(returnCodeInfo, 22)
                    Case RequestReturnCodes.NoRecordsAvailable
                        theData = "OLEDBERROR"
                        resultText = "No Records Available"
                    Case RequestReturnCodes.MissingVariableValue
                        theData = "OLEDBERROR"
                        resultText = "Missing Variable Value"
                    Case Else
                        ' A message mentioning "skipped" keeps its 21-character prefix and has the
                        ' destination inserted before the rest.
                        If InStr(22, returnData, "skipped", CompareMethod.Text) Then
                            returnData = Left(returnData, 21) & Trim(Me.ObjectName) & " results written to " & vbCrLf & PCFileName & vbCrLf & Mid(returnData, 22)
                        End If
                        resultText = returnData
                End Select
            Case Else
                Select Case ReturnCode
                    Case RequestReturnCodes.Normal, RequestReturnCodes.ScriptStep, RequestReturnCodes.MaxRecordsReached,
                          RequestReturnCodes.EndOfFile, RequestReturnCodes.EndOfList
                        theData = "OLEDBOK"
                        resultText = returnData
                    Case Else 'error
                        theData = "OLEDBERROR"
                        resultText = returnData
                End Select
        End Select
        ' A 21-character prefix is dropped when characters 13–21 are numeric, leaving the message
        ' text from position 22.
        If Len(resultText) > 22 And IsNumeric(Mid(resultText, 13, 9)) Then
            resultText = Mid(resultText, 22)
        End If
        If theData.Length > 0 Then
            theData = theData & vbCrLf & resultText
        Else
            theData = resultText
        End If

        My.Computer.FileSystem.WriteAllText(outFileName, theData, False, System.Text.Encoding.ASCII)
    End Sub
	
	''' <summary>
	''' Submits the script run and waits for it. It then fetches the exit message for the marker,
	''' sets the return code and optionally writes the OLE DB file. Finally it raises
	''' RequestComplete.
	''' </summary>
	Private Sub RunAsyncScript(ByRef EventTarget As Integer)
		Dim ReturnData As String
		Dim ReturnCode As RequestReturnCodes

        SubmitAS400Request("RUNSCRIPT", -1)

        ReturnData = SQConnection.GetExitMsg(mvarMrkValue, "")
        ResigRunRQS(EventTarget)
        ' Code "15" at positions 11–12 is treated as an unidentified failure unless the text at 22
        ' starts with "Internal". Every other result counts as EndOfList.
        If Mid(ReturnData, 11, 2) = "15" And Mid(ReturnData, 22, 8) <> "Internal" Then
            ReturnCode = RequestReturnCodes.UnIdentified
        Else
            ReturnCode = RequestReturnCodes.EndOfList
        End If
        Try
            ' Errors while writing the OLE DB file are logged and do not stop the completion
            ' event.
            If OLEDB Then saveOLEDBinfo(ReturnCode, ReturnData)
        Catch ex As Exception
            DebugPrint("SEQUELObject_RunAsyncScript error: " & ex.Message, True)
        End Try
        Try
            RaiseRequestCompleteEvent(New Object() {ReturnCode, ReturnData, EventTarget})
        Catch ex As Exception
            'Ignore
        End Try
	End Sub
End Class
