' Handles the client side of reports, tables and display layouts for a host object: getting and
' releasing a client report license, preparing new client reports and tables, downloading report,
' table and display definitions into local files, and loading or saving extra per-object
' information such as PDF overlays, subtotals and extended text. Each host request here puts a
' command in SQConnection.PgmParm, calls CallPgm, and reads the answer from PgmReturn or
' GetPgmParm. The command is a 10-character verb followed by fixed-width fields. Bulk data moves
' separately through data queues named after the object, read or sent in pieces of up to
' DQDataLength. The methods share the class's mvar name and library fields, so these must be set,
' for instance by a DesignNew method, before a load method runs.
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Partial Public Class SEQUELobject
    Inherits System.MarshalByRefObject


#Region " Member Variables "
    '------------------------------------------------------------------------------------------------
    '   Name: Member Variables                Tag: VBComp Declarations
    '------------------------------------------------------------------------------------------------

#End Region

#Region " Methods "

    ''' <summary>
    ''' Named-license connections succeed at once without a host call. Otherwise the DSNCRPT command
    ''' asks the host for a license, and any result text with a length above zero is treated as a
    ''' refusal. The "MISSING" default marks the message argument as not supplied.
    ''' </summary>
    Public Function GetClientReportLicense(Optional ByVal sResultMessage As String = "MISSING") As Boolean
        Dim sPgmParm As String
        Dim sRslt As String
        With SQConnection
            If (SEQUELconnection.ClientRWLicenseType = ClientRWLicenseType.Named) Then
                Return True
            End If
            ' Verbs are padded to 10 characters, the width every command in this file gives its
            ' verb before the fixed-width fields.
            sPgmParm = "DSNCRPT   "
            .PgmParm = sPgmParm
            .CallPgm(sRslt)
            If UpgradeSupport.lenb(sRslt) > 0 Then
                GetClientReportLicense = False
                If sResultMessage <> "MISSING" Then sResultMessage = .GetPgmParm(80)
            Else
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Counterpart of GetClientReportLicense. A Named license never made the DSNCRPT call, so there
    ''' is nothing to release and the method returns before RLSCRPT is sent. No result is returned
    ''' to the caller.
    ''' </summary>
    Public Sub ReleaseClientReportLicense(Optional ByVal sResultMessage As String = "MISSING")
        Dim sPgmParm As String
        Dim sRslt As String
        With SQConnection
            If (SEQUELconnection.ClientRWLicenseType = ClientRWLicenseType.Named) Then
                Return
            End If
            sPgmParm = "RLSCRPT   "
            .PgmParm = sPgmParm
            .CallPgm(sRslt)
            If UpgradeSupport.lenb(sRslt) > 0 Then
                If sResultMessage <> "MISSING" Then sResultMessage = .GetPgmParm(80)
            End If
        End With
    End Sub

    ''' <summary>
    ''' "*CREATE" as the report name marks a report that does not yet exist on the host. The object
    ''' library becomes the report library when set; otherwise "*LIBL" is used. The object name is
    ''' cleared so no earlier object is carried into the new design.
    ''' </summary>
    Public Sub DesignNewClientReport()
        mvarReportName = "*CREATE"
        mvarObjectName = vbNullString
        If UpgradeSupport.lenb(mvarObjectLibrary) > 0 Then
            mvarReportLibrary = mvarObjectLibrary
        Else
            mvarReportLibrary = "*LIBL"
        End If
        mvarObjectType = ObjectTypeEnum.ClientReport
    End Sub


    ''' <summary>
    ''' Same defaults as DesignNewClientReport, applied to the table name and library fields, and
    ''' the object type is set to ClientTable.
    ''' </summary>
    Public Sub DesignNewClientTable()
        mvarTableName = "*CREATE"
        mvarObjectName = vbNullString
        If UpgradeSupport.lenb(mvarObjectLibrary) > 0 Then
            mvarTableLibrary = mvarObjectLibrary
        Else
            mvarTableLibrary = "*LIBL"
        End If
        mvarObjectType = ObjectTypeEnum.ClientTable
    End Sub

    ''' <summary>
    ''' Sets the action to PCSave with file type "*DBASE" and target ReportDataFile, then passes
    ''' control to Run. Run reads these fields, so they must be assigned before the call.
    ''' </summary>
    Public Sub LoadClientReportdata(ByRef EventTarget As Integer)
        mvarPCFileType = "*DBASE"
        mvarObjectAction = ObjectActionEnum.PCSave
        mvarPCFileName = ReportDataFile
        Run(EventTarget, False)
    End Sub

    ''' <summary>
    ''' Table counterpart of LoadClientReportdata, writing to TableDataFile.
    ''' </summary>
    Public Sub LoadClientTabledata(ByRef EventTarget As Integer)
        mvarPCFileType = "*DBASE"
        mvarObjectAction = ObjectActionEnum.PCSave
        mvarPCFileName = TableDataFile
        Run(EventTarget, False)
    End Sub

    ''' <summary>
    ''' Tries the RTVCRPTX download first and returns 2 if it succeeds. Any exception from that
    ''' path, including the ones it raises itself for "ERR" replies or an echoed parameter, makes
    ''' the method fall back to the data-queue download and return 1. An exception the fallback
    ''' raises outside its own Try reaches the caller.
    ''' </summary>
    Public Function LoadClientReportDef() As Integer
        '1 = old way of downloading report - through dataqueues
        '2 = new download command
        Try
            LoadClientReportDefNew()
            Return 2
        Catch ex As Exception
            LoadClientReportDefOldDataqueue()
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' FixedLengthString pads or cuts each name to 10 characters, so report "SALES" in library
    ''' "QGPL" gives the 30-character parameter "RTVCRPTX  SALES     QGPL      ". The 118-character
    ''' reply is checked two ways: "ERR" at offsets 31 to 33 means the host rejected the request,
    ''' and a reply equal to the sent parameter (trailing blanks ignored) means the command never
    ''' ran. If the reply is shorter than 118 characters, Substring throws, and LoadClientReportDef
    ''' handles that like any other failure. The last 51 characters give the host file path that
    ''' DownloadPcFile copies to ReportDefFile. IsFileReady then confirms the copy exists and can be
    ''' opened exclusively.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Sub LoadClientReportDefNew()
        Dim FromReport As New VB6.FixedLengthString(10)
        Dim Library As New VB6.FixedLengthString(10)
        Dim outBuffer(SQConnection.DQDataLength) As Byte
        Dim dqResult As String
        Dim sPgmParm As String = ""
        Dim sPgmRet As String = ""
        Dim sRptFilePath As String = ReportDefFile
        AssembleAttr(mvarViewName, False)
        AssembleSetVar(mvarViewName)
        FromReport.Value = mvarReportName
        Library.Value = mvarReportLibrary
        sPgmParm = $"RTVCRPTX  {FromReport.Value}{Library.Value}"
        DebugPrint($"SEQUELObject_LoadClientReportDefWithData {dqResult} Temp: {ReportDefFile}", True)

        SQConnection.PgmParm = sPgmParm
        SQConnection.CallPgm("Missing")
        'download the report defnition
        dqResult = SQConnection.GetPgmParm(118)
        sPgmRet = SQConnection.PgmReturn

        If dqResult.Substring(31, 3) = "ERR" Then Throw New Exception("An error was returned from VPTROUTER.RTVCRPTX command. SQJCRO might not be enabled in Viewpoint Defaults.")
        If sPgmParm.TrimEnd = dqResult.TrimEnd Then Throw New Exception("Failed to run VPTROUTER.RTVCRPTX command. Verify it exists on the IBMi.")
        Dim sPCFile = dqResult.Substring(67, 51).TrimEnd
        DownloadPcFile(sPCFile, sRptFilePath)
        If Not IsFileReady(sRptFilePath) Then Throw New Exception("An error occurred in SEQUELObject_LoadClientReportDefWithData.")

    End Sub


    ''' <summary>
    ''' Repeats LoadClientReportDefNew step for step, so any change to the RTVCRPTX request or reply
    ''' layout has to be made in both methods.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Sub LoadClientReportDefWithDataNotUsed()
        Dim FromReport As New VB6.FixedLengthString(10)
        Dim Library As New VB6.FixedLengthString(10)
        Dim outBuffer(SQConnection.DQDataLength) As Byte
        Dim dqResult As String
        Dim sPgmParm As String = ""
        Dim sPgmRet As String = ""
        Dim sRptFilePath As String = ReportDefFile
        AssembleAttr(mvarViewName, False)
        AssembleSetVar(mvarViewName)
        FromReport.Value = mvarReportName
        Library.Value = mvarReportLibrary
        sPgmParm = $"RTVCRPTX  {FromReport.Value}{Library.Value}"
        DebugPrint($"SEQUELObject_LoadClientReportDefWithData {dqResult} Temp: {ReportDefFile}", True)

        SQConnection.PgmParm = sPgmParm
        SQConnection.CallPgm("Missing")
        'download the report defnition
        dqResult = SQConnection.GetPgmParm(118)
        sPgmRet = SQConnection.PgmReturn

        If dqResult.Substring(31, 3) = "ERR" Then Throw New Exception("An error was returned from VPTROUTER.RTVCRPTX command. SQJCRO might not be enabled in Viewpoint Defaults.")
        If sPgmParm.TrimEnd = dqResult.TrimEnd Then Throw New Exception("Failed to run VPTROUTER.RTVCRPTX command. Verify it exists on the IBMi.")
        Dim sPCFile = dqResult.Substring(67, 51).TrimEnd

        DownloadPcFile(sPCFile, sRptFilePath)
        If Not IsFileReady(sRptFilePath) Then Throw New Exception("An error occurred in SEQUELObject_LoadClientReportDefWithData.")

    End Sub

    ''' <summary>
    ''' Sends RTVCRPT with the same 10-plus-10 name layout. The definition is then read from the
    ''' data queue named after the report plus "RPTDEF" and written as binary to ReportDefFile.
    ''' Download errors are logged and not rethrown, so LoadClientReportDef still returns 1 when the
    ''' file is incomplete.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Sub LoadClientReportDefOldDataqueue()
        Dim FromReport As New VB6.FixedLengthString(10)
        Dim Library As New VB6.FixedLengthString(10)
        ' VB declares the upper bound, so this buffer holds DQDataLength + 1 bytes, enough for a
        ' full chunk.
        Dim outBuffer(SQConnection.DQDataLength) As Byte
        Dim dqResult As String
        Dim sPgmParm As String = ""
        Dim sPgmRet As String = ""
        Dim sRptFilePath As String = ReportDefFile
        FromReport.Value = mvarReportName
        Library.Value = mvarReportLibrary
        sPgmParm = "RTVCRPT   " & FromReport.Value & Library.Value
        DebugPrint($"SEQUELObject_LoadClientReportDef {dqResult} Temp: {ReportDefFile}", True)

        SQConnection.PgmParm = sPgmParm
        SQConnection.CallPgm("Missing")
        dqResult = SQConnection.PgmReturn

        Dim filenum As Integer
        Dim fileIsOpen As Boolean
        Dim outfileNameOnly As String
        Dim outdata() As Byte
        Dim rcvlen As Integer
        Try

            DebugPrint($"LoadClientReportDef - Download rpt file to {ReportDefFile}", True)
            With SQConnection
                filenum = FreeFile()
                FileOpen(filenum, ReportDefFile, OpenMode.Binary, OpenAccess.Write)
                fileIsOpen = True
                outfileNameOnly = FromReport.Value & "RPTDEF"
                ' The first read happens before the loop. The loop tests at the bottom, so its
                ' body always runs once. An empty first read makes outdata zero-length, outdata(0)
                ' then raises an error, and the Catch logs it.
                .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
                Do
                    ' Only the bytes actually received are written. With a DQDataLength of 512, a
                    ' 1300-byte definition arrives as 512, 512 and 276 bytes, and the zero-length
                    ' read that follows ends the loop.
                    If rcvlen < SQConnection.DQDataLength Then
                        ReDim outdata(rcvlen - 1)
                        CopyMemory(outdata(0), outBuffer(0), rcvlen)
                        FilePut(filenum, outdata)
                    Else
                        ReDim outdata(SQConnection.DQDataLength - 1)
                        CopyMemory(outdata(0), outBuffer(0), SQConnection.DQDataLength)
                        FilePut(filenum, outdata)
                    End If
                    .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
                Loop While rcvlen > 0
            End With
            DebugPrint($"LoadClientReportDef - rpt file downloaded to {ReportDefFile}", True)
        Catch ex As Exception
            DebugPrint($"LoadClientReportDef - rpt file download FAILED {vbCrLf}{ex.Message}", True)
        End Try
        ' Runs after the Try whether or not the download failed, because the Catch does not
        ' rethrow.
        If fileIsOpen Then FileClose(filenum)

    End Sub

    ''' <summary>
    ''' Opening with FileShare.None succeeds only if no other handle holds the file, so a file that
    ''' is still being written counts as not ready. Every outcome is reported on the console and
    ''' returned as False, never thrown.
    ''' </summary>
    Private Function IsFileReady(filePath As String) As Boolean
        If Not System.IO.File.Exists(filePath) Then
            Console.WriteLine($"File does not exist: {filePath}")
            Return False
        End If

        Try
            Using stream As System.IO.FileStream = System.IO.File.Open(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
                ' Do nothing, just opening and closing the stream
                stream?.Close()
            End Using
            Console.WriteLine($"File exists and is ready: {filePath}")
            Return True
        Catch ex As IO.IOException
            Console.WriteLine($"File is in use or not accessible: {filePath}")
            Return False
        Catch ex As Exception
            Console.WriteLine($"An unexpected error occurred: {ex.Message}")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Table counterpart of LoadClientReportDefOldDataqueue. It sends RTVCTBL, then reads the queue
    ''' named after the table plus "TBLDEF" into TableDefFile, with the same chunk rules.
    ''' </summary>
    Public Sub LoadClientTableDef()

        Dim FromReport As New VB6.FixedLengthString(10)
        Dim Library As New VB6.FixedLengthString(10)
        Dim outBuffer(SQConnection.DQDataLength) As Byte
        Dim rcvlen As Integer
        Dim sPgmParm As String
        Dim sRsltData As String
        Dim filenum As Integer
        Dim fileIsOpen As Boolean
        Dim outfileNameOnly As String
        Dim outdata() As Byte

        ' The label is reached by falling through as well as by an error. Either way the file is
        ' closed, and in this method errors are logged and not raised.
        On Error GoTo ErrorHandler

        FromReport.Value = mvarTableName
        Library.Value = mvarTableLibrary
        sPgmParm = "RTVCTBL   " & FromReport.Value & Library.Value

        DebugPrint($"SEQUELObject_LoadClientTableDef {sPgmParm} Temp: {TableDefFile}", True)

        With SQConnection
            .PgmParm = sPgmParm
            .CallPgm("Missing")
            sRsltData = .PgmReturn
            filenum = FreeFile()
            FileOpen(filenum, TableDefFile, OpenMode.Binary, OpenAccess.Write)
            fileIsOpen = True
            outfileNameOnly = FromReport.Value & "TBLDEF"
            .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
            Do
                If rcvlen < SQConnection.DQDataLength Then
                    ReDim outdata(rcvlen - 1)
                    CopyMemory(outdata(0), outBuffer(0), rcvlen)
                    FilePut(filenum, outdata)
                Else
                    ReDim outdata(SQConnection.DQDataLength - 1)
                    CopyMemory(outdata(0), outBuffer(0), SQConnection.DQDataLength)
                    FilePut(filenum, outdata)
                End If
                .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
            Loop While rcvlen > 0
        End With

ErrorHandler:
        If Err.Number > 0 Then
            DebugPrint($"SEQUELObject_LoadClientTableDef error: {Err.Number} {Err.Description} for {Trim(Library.Value)}/{FromReport.Value}", True)
        End If
        If fileIsOpen Then
            FileClose(filenum)
        End If

    End Sub

    ''' <summary>
    ''' Requests the XMLFORMAT information for the current object with GETOBJI, then reads the queue
    ''' named after the object plus "XMLFMT" into DisplayDefFile. A non-empty LayoutFile replaces
    ''' DisplayDefFile before the file is opened.
    ''' </summary>
    Public Sub LoadDisplayXML(Optional ByVal LayoutFile As String = "")
        Dim Library As New VB6.FixedLengthString(10)
        Dim DspDef As New VB6.FixedLengthString(10)
        Dim outBuffer(SQConnection.DQDataLength) As Byte
        Dim rcvlen As Integer
        Dim sPgmParm As String
        Dim sRsltData As String
        Dim tmpDestFile As String
        Dim filenum As Integer
        Dim fileIsOpen As Boolean
        Dim outfileNameOnly As String
        Dim outdata() As Byte


        On Error GoTo ErrorHandler
        DspDef.Value = mvarObjectName
        Library.Value = mvarObjectLibrary
        sPgmParm = "GETOBJI   " & DspDef.Value & Library.Value & "XMLFORMAT "

        With SQConnection
            .PgmParm = sPgmParm
            .CallPgm("Missing")
            sRsltData = .PgmReturn
            If LayoutFile <> "" Then DisplayDefFile = LayoutFile
            tmpDestFile = DisplayDefFile

            ' Lets pending window messages run before the blocking queue reads start.
            System.Windows.Forms.Application.DoEvents()
            filenum = FreeFile()
            FileOpen(filenum, DisplayDefFile, OpenMode.Binary, OpenAccess.Write)
            fileIsOpen = True
            outfileNameOnly = DspDef.Value & "XMLFMT"
            .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
            Do
                ' Unlike the report and table loops, each chunk is copied at its received length
                ' and only when that length is above zero, so an empty first read leaves an empty
                ' file and raises no error.
                If rcvlen > 0 Then
                    ReDim outdata(rcvlen - 1)
                    CopyMemory(outdata(0), outBuffer(0), rcvlen)
                    FilePut(filenum, outdata)
                End If
                .DQSndRcvBin("R", outfileNameOnly, outBuffer, rcvlen, False)
            Loop While rcvlen > 0
        End With
        DebugPrint("SEQUELObject_LoadDisplayXML - XML output to: " & DisplayDefFile, True)
' Also reached by falling through after success. Err.Number is then 0, so only the file is closed.
ErrorHandler:
        If Err.Number > 0 Then
            DebugPrint($"SEQUELObject_LoadDisplayXML error: {Err.Number} {Err.Description} for {Trim(Library.Value)}/{DspDef.Value}", True)
        End If
        If fileIsOpen Then
            FileClose(filenum)
        End If


    End Sub

    ''' <summary>
    ''' Uses the same name and library defaults as DesignNewClientReport, but leaves the object type
    ''' as it is and goes on to LoadReportDatabase.
    ''' </summary>
    Public Sub DesignNewReport(ByRef EventTarget As Integer)

        'called when user is creating a new report
        mvarReportName = "*CREATE"
        mvarObjectName = vbNullString
        If UpgradeSupport.lenb(mvarObjectLibrary) > 0 Then
            mvarReportLibrary = mvarObjectLibrary
        Else
            mvarReportLibrary = "*LIBL"
        End If
        LoadReportDatabase(EventTarget)
    End Sub

    Protected Sub GetApplicationDef()

        ' The static value keeps the last 20-character app name and library key across calls, so
        ' asking again for the same application skips every host call below.
        Static fp As String
        Dim NewName, PgmParm, DQresult As String
        Dim appName As VB6.FixedLengthString
        Dim appLib As VB6.FixedLengthString
        Dim Length As Short
        Dim PgmRet As String
        Dim lb As Byte() = New Byte(256) {}

        With SQConnection
            appName = New VB6.FixedLengthString(10)
            appLib = New VB6.FixedLengthString(10)
            appName.Value = mvarAppName
            appLib.Value = mvarAppLibrary
            NewName = appName.Value & appLib.Value
            If fp <> NewName Then
                fp = NewName

                ' For app "PAYROLL" in "APPS" the key is "PAYROLL   APPS      ". With the
                ' 10-character verb and 50 trailing blanks, the parameter is 80 characters, the
                ' length GetPgmParm reads back.
                PgmParm = "RTVAPPD   " & NewName & Space(50)
                .PgmParm = PgmParm
                .CallPgm("Missing")
                PgmRet = .PgmReturn

                ' The 9-character value at position 8 is taken only when its first character is
                ' above the null character. Otherwise the previous value is kept.
                If Mid(PgmRet, 8, 1) > ControlChars.NullChar Then mvarMrkValue = Mid(PgmRet, 8, 9)

                PgmParm = .GetPgmParm(80)

                ' The view is taken from the application only when none is set yet, so a view
                ' chosen earlier is kept. The option file fields at 1-based positions 51, 61 and
                ' 71 are always overwritten.
                If mvarViewName = "" Then
                    mvarViewName = RTrim(Mid(PgmParm, 31, 10))
                    mvarViewLibrary = RTrim(Mid(PgmParm, 41, 10))
                End If

                mvarOptFileName = RTrim(Mid(PgmParm, 51, 10))
                mvarOptFileLibrary = RTrim(Mid(PgmParm, 61, 10))
                mvarOptFileMember = RTrim(Mid(PgmParm, 71, 10))

                'If the app is on its way into SQ, we will want to wait here until
                'it is out:
                DQresult = appName.Value & "APPDEF"
                .DQSndRcv("R", DQresult, PgmParm, False)
                ' Each queue message is added to mvarAppDefinition until an empty read. The field
                ' is not cleared here, so the text is added to whatever it already held.
                Do Until UpgradeSupport.lenb(PgmParm) = 0
                    mvarAppDefinition = mvarAppDefinition & PgmParm
                    .DQSndRcv("R", DQresult, PgmParm, False)
                Loop
                If UpgradeSupport.lenb(mvarObjectRemarks) = 0 Then GetRemarks()
                ' The application is marked read-only when CheckAuthority reports no authority
                ' over it.
                mvarAppReadOnly = Not CheckAuthority(mvarAppLibrary, mvarAppName)

            End If
        End With

    End Sub

    Public Property PDFoverlay() As String
        Get
            ' Nothing means not loaded yet. An empty string set through the setter is not Nothing,
            ' so it is never replaced by a host read. The key is the object name and library, each
            ' padded or cut to 10 characters. The first loaded value is also kept in
            ' mvarInitialPDFoverlay.
            If mvarPDFoverlay Is Nothing Then
                'not been set yet
                mvarPDFoverlay = GetObjectInfo(Left(ObjectName & Space(10), 10) & Left(ObjectLibrary & Space(10), 10), "PDFOVRLAY")
                mvarInitialPDFoverlay = mvarPDFoverlay
            End If
            PDFoverlay = mvarPDFoverlay
        End Get
        Set(ByVal Value As String)
            'Set the property value.
            mvarPDFoverlay = Value
        End Set
    End Property

    ''' <summary>
    ''' Blank arguments fall back to the current object. Reading PDFoverlay here first loads the
    ''' value from the host if it was never set.
    ''' </summary>
    Sub savePDFoverlay(Optional ByVal objLibrary As String = "", Optional ByVal objName As String = "")
        If objName = "" Then objName = ObjectName
        If objLibrary = "" Then objLibrary = ObjectLibrary
        SaveObjectInfo(Left(objName & Space(10), 10) & Left(objLibrary & Space(10), 10), "PDFOVRLAY", PDFoverlay)
    End Sub

    ''' <summary>
    ''' sDisplayObj is passed on as it is, so it must already hold the 10-character object name
    ''' followed by the 10-character library that SaveObjectInfo splits it into.
    ''' </summary>
    Sub SaveDisplayXML(ByRef sDisplayObj As String, ByVal sXML As String)

        SaveObjectInfo(sDisplayObj, "XMLFORMAT", sXML)

    End Sub

    Function LoadSubtotals() As String
        Return GetObjectInfo(Left(ObjectName & Space(10), 10) & Left(ObjectLibrary & Space(10), 10), "SUBTOTALS")
    End Function

    Sub SaveSubtotals(ByRef sDisplayObj As String, ByVal JSON As String)

        SaveObjectInfo(sDisplayObj, "SUBTOTALS", JSON)

    End Sub

    ''' <summary>
    ''' Extended text is used only when the connection enables it. It is never used for host reports
    ''' or dashboards, and for client reports only with a Named license; all other object types go
    ''' ahead. A blank host value leaves ObjectText unchanged.
    ''' </summary>
    Public Sub LoadExtendedText()
        If Not SEQUELconnection.UseExtendedText Then Return

        Select Case ObjectType
            Case ObjectTypeEnum.HostReport
                Return
            Case ObjectTypeEnum.Dashboard
                Return
            Case ObjectTypeEnum.ClientReport
                If Me.SEQUELconnection.ClientRWLicenseType <> ClientRWLicenseType.Named Then Return
        End Select

        Dim txt = GetObjectInfo(Left(ObjectName & Space(10), 10) & Left(ObjectLibrary & Space(10), 10), "TEXT")
        If Trim(txt).Length > 0 Then ObjectText = txt
    End Sub

    ''' <summary>
    ''' Applies the same type and license rules as LoadExtendedText, but saves under the library and
    ''' name passed in rather than the current object's.
    ''' </summary>
    Sub SaveExtendedText(ByVal txt As String, ByVal objLib As String, ByVal objName As String)
        If Not SEQUELconnection.UseExtendedText Then Return

        Select Case ObjectType
            Case ObjectTypeEnum.HostReport
                Return
            Case ObjectTypeEnum.Dashboard
                Return
            Case ObjectTypeEnum.ClientReport
                If Me.SEQUELconnection.ClientRWLicenseType <> ClientRWLicenseType.Named Then Return
        End Select

        SaveObjectInfo(Left(objName & Space(10), 10) & Left(objLib & Space(10), 10), "TEXT", txt)
    End Sub

#End Region


#Region " Utility Functions "
    '------------------------------------------------------------------------------------------------
    '   Name: Utility functions                Tag: VBComp Utility
    '------------------------------------------------------------------------------------------------

    Private Sub SaveObjectInfo(ByRef sObject As String, ByRef sInfoType As String, ByVal sData As String)
        ' Saves one kind of object information on the host. RUNFIRST, RUNFINISH and TEXT data
        ' travel inside the SAVOBJI parameter itself. XMLFORMAT, PDFOVRLAY and SUBTOTALS data are
        ' first sent through a data queue, and SAVOBJI is then called with only the object,
        ' library and type.
        Dim b() As Byte, DQName As String, DQDataLen As Integer, outLen As Integer, PgmParm As String
        Dim Finished As Boolean
        Dim sObj As New VB6.FixedLengthString(10), sType As New VB6.FixedLengthString(10)
        Dim sName As New VB6.FixedLengthString(10)
        ReDim b(SQConnection.DQDataLength - 1)

        ' Every exception in this method is logged and not rethrown, so callers get no sign that a save failed.
        Try
            Select Case sInfoType

                Case "RUNFIRST", "RUNFINISH"
                    ' The version is compared as a string, character by character. RUNFIRST and
                    ' RUNFINISH are also skipped for an object still named "*CREATE".
                    If SQConnection.SEQUELVersion <= "08.04.000336" Or mvarObjectName = "*CREATE" Then Return

                Case Else

            End Select

            ' A single space ensures at least one character, and so at least one queue message, is
            ' sent.
            If sData = "" Then sData = " "
            ' Characters 1 to 10 of the key are the object name, and characters 11 to 20 are the
            ' library.
            sObj.Value = Left(sObject, 10)
            sName.Value = Mid(sObject, 11, 10)
            sType.Value = sInfoType

            Select Case sInfoType
                Case "RUNFIRST", "RUNFINISH"
                    PgmParm = "SAVOBJI   " & sObj.Value & sName.Value & sType.Value & sData & Space(10)
                Case "TEXT"
                    ' PadRight only pads, so text longer than 128 characters goes through whole.
                    PgmParm = "SAVOBJI   " & sObj.Value & sName.Value & sType.Value & sData.PadRight(128) 'don't trim it, right-padded with spaces
                Case Else
                    ' The queue name is the object name padded to 10 characters plus a suffix for
                    ' the type. Types without a suffix use the bare name.
                    DQName = Left(sObject & Space(10), 10)
                    Select Case sInfoType
                        Case "XMLFORMAT"
                            DQName = DQName & "XMLFMT"
                        Case "PDFOVRLAY"
                            DQName = DQName & "PDFOVR"
                        Case "SUBTOTALS"
                            DQName = DQName & "SUBTOT"
                    End Select

                    ' Clears messages left from an earlier save so they are not read as part of
                    ' this one.
                    SQConnection.DQFlush(DQName)
                    DQDataLen = Len(sData)  'parm 2
                    outLen = SQConnection.DQDataLength
                    Select Case sInfoType
                        Case "XMLFORMAT"
                            Dim pos As Int32 = 1
                            ' With a DQDataLength of 512, 1300 characters go out as 512 from
                            ' position 1, 512 from 513, and finally 276 from 1025, when the
                            ' remaining 276 fits. Exactly 1024 characters give two full messages,
                            ' because the second remainder of 512 counts as the last part.
                            Do
                                If DQDataLen <= SQConnection.DQDataLength Then
                                    'last part
                                    CopyMemoryString(b, 0, Mid(sData, pos, DQDataLen), DQDataLen)
                                    Finished = True
                                    outLen = DQDataLen
                                Else
                                    'part
                                    CopyMemoryString(b, 0, Mid(sData, pos, SQConnection.DQDataLength), SQConnection.DQDataLength)
                                End If

                                SQConnection.DQSndRcvBin("S", DQName, b, outLen, False)
                                DQDataLen = DQDataLen - SQConnection.DQDataLength
                                pos = pos + SQConnection.DQDataLength
                            Loop Until Finished

                        Case "PDFOVRLAY", "SUBTOTALS"

                            ' outLen stays at the full chunk size until the remainder is smaller.
                            ' For 1300 characters and a size of 512, i runs 1, 513 and 1025, and
                            ' the last pass sets outLen to 1300 − 1025 + 1 = 276.
                            For i As Integer = 1 To DQDataLen Step SQConnection.DQDataLength
                                If (DQDataLen - i) < SQConnection.DQDataLength Then
                                    outLen = DQDataLen - i + 1
                                End If
                                SQConnection.DQSndRcv("S", DQName, Mid(sData, i, outLen), False)
                            Next

                        Case Else

                    End Select

                    ' sInfoType is appended unpadded here. The data itself is not in the
                    ' parameter; it travels only through the queue filled above.
                    PgmParm = "SAVOBJI   " & sObj.Value & sName.Value & sInfoType

            End Select

            With SQConnection
                .PgmParm = PgmParm
                .CallPgm("Missing")
                PgmParm = .PgmReturn
            End With

        Catch ex As Exception
            DebugPrint($"SEQUELObject_SaveObjectInfo error: {ex.Message} for {sObject} {sInfoType}", True)
        End Try

    End Sub

#End Region

End Class
