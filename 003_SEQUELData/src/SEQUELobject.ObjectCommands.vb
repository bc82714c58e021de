' Routines of SEQUELobject that talk to the server through SQConnection and SQConnection400, plus
' a few lazily built helpers. Server work takes three forms: fixed-width parameter strings set on
' PgmParm before CallPgm, data-queue messages keyed by an object name padded to 10 characters plus
' a suffix, and CL command text passed to RunAS400Command. Files move in chunks of at most
' DQDataLength bytes under a "VPTDEF" key. CreateGALRINOR therefore streams the file first, then
' queues the 60-byte description record, and only then calls the create program. The rest runs a
' script synchronously to resolve its temporary view, maps select-clause text onto described
' columns and creates the formatter and subtotals objects on first use.
#Region "Imports"
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6

#End Region

Partial Public Class SEQUELobject
    Inherits System.MarshalByRefObject

    '------------------
    '------------------



    Private Sub CreateReportQEntries(ByRef sReport As String)
        Dim mKey As String
        Dim KeySfx As String
        Dim cmd As String
        Dim I As Short
        Dim cnt As Short
        ' With no table name and SQL mode on, the whole request is built by AssembleSQL. Otherwise
        ' the table name chooses between the SQLEXEC path and the variables path. In every case
        ' the report data structure is queued last under "CRTRPT".
        If lenb(mvarTableName) = 0 And RunUsingSQL Then
            AssembleSQL(sReport, True, "")
        Else
            If mvarTableName = "SQLEXEC" Then
                ' The key is the report name cut or padded to 10 characters, followed by "SQL   ".
                ' For example, "RPT1" gives "RPT1      SQL   ", 16 characters.
                KeySfx = Left(sReport & Space(10), 10) & "SQL   "
                SQConnection.DQFlush(KeySfx)
                cmd = "Select * from QTEMP/SQLTBL"
                ' Sorting uses ordinal column positions, one for each entry in the result
                ' sequence. A count of 3 gives "ORDER BY 1, 2, 3", and a count of 1 gives just
                ' "ORDER BY 1", because the loop starts at 2.
                If mvarTableResultSequence.Count > 0 Then
                    cmd = cmd & " ORDER BY " & "1"
                    cnt = mvarTableResultSequence.Count
                    For I = 2 To cnt
                        cmd = cmd & ", " & I
                    Next I
                End If
                SQConnection.DQSndRcv("S", KeySfx, cmd, False)
            Else
                ' Variable and attribute records are queued only when at least one variable
                ' exists. The report data structure is queued either way.
                If SEQUELvariables.count > 0 Then
                    AssembleSetVar(sReport)
                    AssembleAttr(sReport, False)
                End If
            End If
        End If

        AssembleRptDS(sReport, "CRTRPT")
    End Sub

    ''' <summary>
    ''' Builds an 80-character parameter that is positional, so every field's width matters. The
    ''' layout is "DSPSPLF   ", key (10), 6 blanks, number (4), a blank, lines (4), job (26), spool
    ''' file (10), numeric number (6) and 3 blanks. FixedLengthString pads each value with blanks or
    ''' truncates it to its width.
    ''' </summary>
    Private Sub GetSpoolData(ByRef key As String, ByRef JobId As String, ByRef SpoolFile As String, ByRef SpoolNbr As String)
        Dim cmd As String
        Dim Key_ As New FixedLengthString(10)
        Dim Job_ As New FixedLengthString(26)
        Dim SplF_ As New FixedLengthString(10)
        Dim Nbr_ As New FixedLengthString(4)
        Dim NbrNum_ As New FixedLengthString(6)
        Dim Lines_ As New FixedLengthString(4)
        Key_.Value = key
        Job_.Value = JobId
        SplF_.Value = SpoolFile
        ' A 4-character or non-numeric spool number goes in the 4-wide field, so "*LAST" becomes
        ' "*LAS". Other numeric values go in the 6-wide field, so "12" becomes "12    ". The
        ' unused field is left blank.
        If Len(SpoolNbr) = 4 Or IsNumeric(SpoolNbr) = False Then
            Nbr_.Value = Left(SpoolNbr, 4)
            NbrNum_.Value = "      "
        Else
            Nbr_.Value = "    "
            NbrNum_.Value = SpoolNbr
        End If
        ' The line count is zero-padded and its last 4 digits kept. For example, 25 gives "0025"
        ' and 12345 gives "2345". Zero or a negative value falls back to "0030".
        If mvarMaxRecords > 0 Then
            Lines_.Value = Right("0000" & mvarMaxRecords, 4)
        Else
            Lines_.Value = "0030"
        End If

        cmd = "DSPSPLF   " & Key_.Value & "      " & Nbr_.Value & " " & Lines_.Value & Job_.Value & SplF_.Value & NbrNum_.Value & "   "
        With SQConnection
            .PgmParm = cmd
            .CallPgm("Missing")
        End With

    End Sub


    ''' <summary>
    ''' Returns False only when the CHKOBJ result equals 6013. Every other result counts as having
    ''' *CHANGE authority.
    ''' </summary>
    Protected Function CheckAuthority(ByVal sLibrary As String, ByVal sObject As String) As Boolean
        Dim rtn As Object
        Dim cmd As String
        cmd = "CHKOBJ " & sLibrary & "/" & sObject & " *USRSPC AUT(*CHANGE)"
        rtn = SQConnection400.RunAS400Command(cmd)
        CheckAuthority = ((rtn <> 6013))
    End Function
    ''' <summary>
    ''' The version test is a string comparison, so it orders correctly only because versions use
    ''' this fixed zero-padded format. Newer servers take the text as OBJINF((*REMARKS '...')),
    ''' older ones as OBJINF('...'). Embedded quotes are doubled, so "It's" is sent as 'It''s'.
    ''' </summary>
    Protected Sub ChangeObjectInformation(ByVal sLibrary As String, ByVal sObject As String, ByVal sRtn As String)
        Dim cmd As String
        If SQConnection.SEQUELVersion > "08.04.000043" Then
            cmd = "CHGSQLOBJI OBJ(" & sLibrary & "/" & sObject & ") OBJINF((*REMARKS '"
            cmd = cmd & Replace(sRtn, "'", "''") & "'))"
        Else
            cmd = "CHGSQLOBJI OBJ(" & sLibrary & "/" & sObject & ") OBJINF('"
            cmd = cmd & Replace(sRtn, "'", "''") & "')"
        End If
        SQConnection400.RunAS400Command(cmd)


    End Sub
    ''' <summary>
    ''' Returns the command's raw result unchanged, converted to Integer.
    ''' </summary>
    Protected Function DeleteSequelObject(ByVal sLibrary As String, ByVal sObject As String) As Integer
        Dim rtn As Object
        Dim cmd As String
        cmd = "DLTUSRSPC USRSPC(" & sLibrary & "/" & sObject & ")"
        rtn = SQConnection400.RunAS400Command(cmd)
        DeleteSequelObject = rtn
    End Function
    Protected Function RunCommand(ByVal sCmd As String) As Integer
        RunCommand = SQConnection400.runas400command(sCmd)
    End Function

    ''' <summary>
    ''' The order matters: the file is streamed to the data queue, the description record is queued
    ''' under "CRTVPT", and only then is the create program called to consume them. The function
    ''' returns True only when the 4 characters at position 32 of parameter 35 are blank.
    ''' </summary>
    Public Function CreateGALRINOR(ByVal galrinorFile As String, ByVal slib As String, ByVal sObj As String, ByRef sErr As String) As Boolean
        Dim SrvRtn As String
        Dim rtn As String
        Dim rc As String
        Dim I As Short
        CreateGALRINORXfer(galrinorFile, sObj)
        AssembleVPTDS(sObj, "CRTVPT")
        SrvRtn = "CRTSQLVPT " & PadQName(slib, sObj)
        With SQConnection
            .PgmParm = SrvRtn
            .CallPgm("Missing")
            SrvRtn = .PgmReturn
            ' A returned character above vbNullChar at position 8 means a value is present, and
            ' the 9 characters from there are kept in mvarMrkValue.
            If Mid(SrvRtn, 8, 1) > vbNullChar Then
                mvarMrkValue = "         "
                mvarMrkValue = Mid(SrvRtn, 8, 9)
            End If
            rtn = .GetPgmParm(35)
            rc = Mid(rtn, 32, 4)
            If rc <> "    " Then
                CreateGALRINOR = False
            Else
                CreateGALRINOR = True
            End If
        End With


    End Function
    ''' <summary>
    ''' Sends the file as data-queue messages of DQDataLength bytes, with a shorter final one. With
    ''' a length of 1000 and a 2500-byte file, it sends 1000, 1000 and then 500 bytes, and stops
    ''' once the remainder fits in one message. A file of exactly 1000 bytes goes as a single
    ''' message.
    ''' </summary>
    Private Sub CreateGALRINORXfer(ByRef sGALRINOR As String, ByVal objName As String)
        Dim buff() As Byte
        Dim Err_ As Boolean
        Dim key As String
        Dim StopLen As Boolean
        ReDim buff(SQConnection.DQDataLength - 1)

        On Error GoTo Xit
        key = Left(objName & Space(10), 10) & "VPTDEF"
        SQConnection.DQFlush(key)
        Dim FN As Integer
        Dim lenRead As Integer
        Dim FLen As Integer
        Dim lenSent As Integer
        FN = FreeFile()

        FileOpen(FN, sGALRINOR, OpenMode.Binary, OpenAccess.Read)
        ' StopLen is set only after the open succeeds, so Xit closes the file only when it was
        ' actually opened. Any error jumps to Xit.
        StopLen = True
        FLen = LOF(FN)
        lenSent = SQConnection.DQDataLength
        Do
            If FLen > SQConnection.DQDataLength Then
                ReDim buff(SQConnection.DQDataLength - 1)
            Else
                ReDim buff(FLen - 1)
            End If
            FileGet(FN, buff)
            If FLen <= SQConnection.DQDataLength Then
                Err_ = True
                lenSent = FLen
            End If
            SQConnection.DQSndRcvBin("S", key, buff, lenSent, False)
            FLen = FLen - SQConnection.DQDataLength
        Loop While Err_ = False
Xit:
        If StopLen Then FileClose(FN)
    End Sub

    ''' <summary>
    ''' Queues a 60-byte EBCDIC record under the object name plus sKeyVal. Bytes 0–49 hold the
    ''' object text and bytes 50–59 hold the public authority.
    ''' </summary>
    Private Sub AssembleVPTDS(ByVal objName As String, ByVal sKeyVal As String)

        Dim msfKeyField As String
        Dim dsTemp As String
        Dim w As Byte()
        Dim v As Byte()
        Dim CL As Long
        ReDim w(60)
        ReDim v(50)
        msfKeyField = Left(objName & Space(10), 10) & sKeyVal
        SQConnection.DQFlush(msfKeyField)
        SQConnection.ConvertToEBCDICBytes(dsTemp, w, 0)
        ' The work buffer is blanked before each value is converted, so a text shorter than its
        ' field leaves trailing EBCDIC spaces rather than bytes from earlier data.
        SQConnection.ConvertToEBCDICBytes(Space(50), v, 0)
        SQConnection.ConvertToEBCDICBytes(mvarObjectText, v, 0)
        CopyMemory(w(0), v(0), 50)
        SQConnection.ConvertToEBCDICBytes(Space(10), v, 0)
        SQConnection.ConvertToEBCDICBytes(mvarViewPubAut, v, 0)
        CopyMemory(w(50), v(0), 10)
        CL = 60
        SQConnection.DQSndRcvBin("S", msfKeyField, w, CL, False)
    End Sub

    ''' <summary>
    ''' Asks the server program for the definition using a 30-character parameter: the command name,
    ''' the object name (10) and the library (10). It then receives VPTDEF messages and appends them
    ''' to tmpFile until a receive returns zero length.
    ''' </summary>
    Public Sub LoadVPTdef(ByVal tmpFile As String)
        Dim Key_ As New FixedLengthString(10)
        Dim Lib_ As New FixedLengthString(10)
        Dim KeySfx As String
        Dim buff() As Byte
        ReDim buff(SQConnection.DQDataLength - 1)
        Dim rtn As String
        Dim Tmp As String
        Dim Envl As String
        Dim Pvt As String
        Dim fno As Integer
        Dim Err_ As Boolean
        Dim buff1() As Byte
        Dim lenRead As Integer
        On Error GoTo Xit

        Key_.Value = mvarObjectName
        Lib_.Value = mvarObjectLibrary
        Tmp = "RTVVPT    " & Key_.Value & Lib_.Value
        DebugPrint("SEQUELobject_LoadVPTdef " & Tmp & " Temp: " & tmpFile, True)
        With SQConnection
            .PgmParm = Tmp
            .CallPgm("Missing")
            rtn = .PgmReturn
            fno = FreeFile()
            FileOpen(fno, tmpFile, OpenMode.Binary, OpenAccess.Write)
            Err_ = True
            KeySfx = Key_.Value & "VPTDEF"
            .DQSndRcvBin("R", KeySfx, buff, lenRead, False)
            Do
                ' A short message is copied into an array of exactly lenRead bytes so that the
                ' file gets no leftover bytes from the previous, fuller buffer.
                If lenRead < SQConnection.DQDataLength Then
                    ReDim buff1(lenRead - 1)
                    CopyMemory(buff1(0), buff(0), lenRead)
                    FilePut(fno, buff1)
                Else
                    FilePut(fno, buff)
                End If
                .DQSndRcvBin("R", KeySfx, buff, lenRead, False)
            Loop While lenRead > 0
        End With
Xit:
        ' Err_ is set only after the file opens, so the close runs only for an opened file. Any
        ' error is then raised again to the caller.
        If Err_ Then
            FileClose(fno)
        End If
        If Err.Number <> 0 Then Err.Raise(Err.Number, Err.Source, Err.Description)
    End Sub

    ''' <summary>
    ''' Created once and cached. *SERVER syntax picks the legacy or new parser from the registry
    ''' setting, and every other syntax uses clsFormatSequel. ObjectNaming is copied only at
    ''' creation, so later changes to mvarObjectNaming do not reach an existing formatter.
    ''' </summary>
    Private ReadOnly Property xFmt() As IFormatSql
        Get
            If mvarFmt Is Nothing Then
                If Me.Syntax = "*SERVER" Then
                    If UseLegacyParser Then
                        DebugPrint("SEQUELobject.xFmt Registry setting UseLegacyParser = True", True)
                        DebugPrint("SEQUELobject.xFmt using old parser to parse *Server syntax", True)
                        mvarFmt = New clsFormatSequel(DataBase, Me.Syntax, SQConnection)
                    Else
                        DebugPrint("SEQUELobject.xFmt Registry setting UseLegacyParser != True", True)
                        DebugPrint("SEQUELobject.xFmt using new parser to parse *Server syntax", True)
                        mvarFmt = New ClsFormatSQL(DataBase, Me.Syntax, SQConnection)
                    End If
                Else
                    mvarFmt = New clsFormatSequel(DataBase, Me.Syntax, SQConnection)
                End If
                mvarFmt.ObjectNaming = mvarObjectNaming
            End If
            Return mvarFmt
        End Get
    End Property
    ''' <summary>
    ''' Yields False unless the HKCU value exists and converts to True. A missing key raises an
    ''' exception, which is logged and caught. A missing value skips the Return. Text that is not
    ''' Boolean also throws and is caught. In all three cases the property ends with the Boolean
    ''' default.
    ''' </summary>
    Public ReadOnly Property UseLegacyParser() As Boolean
        Get
            Dim LegacyParserSetting As String = ""
            Try
                LegacyParserSetting = CType((Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("UseLegacyParser")), String)
                If LegacyParserSetting IsNot Nothing Then
                    Return CType(LegacyParserSetting, Boolean)
                End If

            Catch ex As Exception
                DebugPrint("SEQUELobject.UseLegacyParser failed: " & ex.Message.ToString, True)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Besides raising this object's own event, completion of a step inside a script parent is
    ''' passed upward as a ScriptStep "COMPLETE" notification, so a chain of nested objects reports
    ''' to the top script.
    ''' </summary>
    Public Sub RaiseRequestCompleteEvent(ByVal args As Object)
        RaiseEvent_(Me.RequestCompleteEvent, args)

        If (Not Me.parentSEQUELobject Is Nothing) Then
            If parentSEQUELobject.objecttype = SEQUELobject.ObjectTypeEnum.script Then
                parentSEQUELobject.RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.ScriptStep, "COMPLETE", 0})
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs at most once, only when a script is named and no temporary view is recorded yet. A
    ''' child object sharing these variables runs the script. Messages are pumped until its
    ''' RequestComplete handler clears ScriptViewResolveResultRunning. The QTEMP view it produced is
    ''' then described, and the view name and library are reset to the script.
    ''' </summary>
    Public Sub ScriptViewResolveResult()
        Dim SEQUELobject As SEQUELobject
        If mvarScriptName = "" Then Exit Sub
        If mvarScriptViewTempViewName <> "" Then Exit Sub


        SEQUELobject = Me.SEQUELconnection.SEQUELobjects.Add(ScriptLibrary, ScriptName, ObjectTypeEnum.Unknown)
        AddHandler SEQUELobject.RequestComplete, AddressOf ScriptViewResolveResult_RequestComplete
        SEQUELobject.SEQUELvariables = Me.SEQUELvariables
        SEQUELobject.ObjectAction = ObjectActionEnum.RunObject
        ScriptViewResolveResultRunning = True
        SEQUELobject.Run(0, True)
        Do While ScriptViewResolveResultRunning = True
            Sleep(1)
            Application.DoEvents()
        Loop


        Me.mvarScriptViewTempViewName = SEQUELobject.ScriptViewTempViewName
        mvarViewName = SEQUELobject.ScriptViewTempViewName
        mvarViewLibrary = "QTEMP"
        GetViewDef(True)
        mvarSEQUELcolumns = New SEQUELcolumns
        Describe(mvarViewLibrary, mvarViewName, "SQLVIEW", mvarSEQUELcolumns, Nothing)
        mvarViewName = mvarScriptName
        mvarViewLibrary = mvarScriptLibrary
    End Sub


    Private Sub ScriptViewResolveResult_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer)
        ScriptViewResolveResultRunning = False
    End Sub

    Public Sub CleanUpTempFiles()
        ' Only non-empty paths are deleted, so an object that never created report files skips
        ' both calls.
        If Me.ReportDataFile.Length > 0 Then
            File.Delete(Me.ReportDataFile)
        End If
        If Me.ReportDefFile.Length > 0 Then
            File.Delete(Me.ReportDefFile)
        End If
    End Sub
    Public ReadOnly Property Subtotals() As clsSubtotals
        Get
            If mvarSubtotals Is Nothing Then
                mvarSubtotals = New clsSubtotals(Me)
            End If
            Return mvarSubtotals
        End Get
    End Property
    ''' <summary>
    ''' Drops the 6-character SELECT keyword and blanks quoted strings so that commas inside
    ''' literals do not split columns. Each piece's length is then used to cut the matching span
    ''' from the original text, skipping one character for each comma. For example, pieces of length
    ''' 1 and 3 start at positions 1 and 3. Piece i goes to column i+1.
    ''' </summary>
    Private Sub parseSqlColumns()
        Dim sSqlColumns() As String
        Dim s_SqlColumns As String
        Dim clean_select As String
        Dim Start As Integer
        Dim i As Integer
        Dim temp As String

        Dim s As String = "parseSqlColumns - Start"
        DebugPrint(s, True)

        Try
            s_SqlColumns = SQLclause(SQLClauseType.clselect).TrimStart.Substring(6).Trim

            clean_select = ClearQuotedStrings(s_SqlColumns, "", True, True)
            sSqlColumns = clean_select.Split(",".ToCharArray)

            Start = 1
            ' Without described columns there is nothing to attach the text to, so the method logs
            ' and stops.
            If mvarSEQUELcolumns.count(False) = 0 Then
                s = "Viewpoint was unable to retrieve the column information from the server. Call to 'DESCRIBE' the view failed!"
                DebugPrint(s, True)
                Exit Sub
            End If

            For i = 0 To sSqlColumns.Length - 1
                Try
                    sSqlColumns(i) = Mid(s_SqlColumns, Start, Len(sSqlColumns(i)))
                    Start = Start + Len(sSqlColumns(i)) + 1
                    sSqlColumns(i) = Trim(sSqlColumns(i))
                    mvarSEQUELcolumns.Item(i + 1, True).Sql = sSqlColumns(i)

                    ' WDATA( columns are hidden only for *SEQUEL syntax against a database other
                    ' than *SEQUEL.
                    If mvarSyntax = "*SEQUEL" Then
                        If mvarDatabase <> "*SEQUEL" Then
                            If sSqlColumns(i).StartsWith("WDATA(", StringComparison.OrdinalIgnoreCase) Then
                                mvarSEQUELcolumns.Item(i + 1, True).ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN
                            End If
                        End If
                    End If

                Catch ex As Exception
                    s = "Error in parseSqlColumns (inner)"
                    DebugPrint(s, True)
                End Try
            Next
        Catch ex As Exception
            s = "Error in parseSqlColumns"
            DebugPrint(s, True)
            s = ex.Message
            DebugPrint(s, True)

        End Try
        s = "parseSqlColumns - end"
        DebugPrint(s, True)
    End Sub

    ''' <summary>
    ''' Delegates to the cached formatter, passing the current variable collection.
    ''' </summary>
    Private Function ReplaceNullVariables(ByVal sql As String) As String
        Return xFmt.ReplaceNullVariables(sql, Me.SEQUELvariables)
    End Function
    Public Property DashboardHostControlHandle As Integer
        Get
            Return mvarDashboardHostControlHandle
        End Get
        Set(ByVal value As Integer)
            mvarDashboardHostControlHandle = value
        End Set
    End Property
End Class
