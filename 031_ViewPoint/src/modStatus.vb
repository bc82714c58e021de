' Keeps shared state for talking to one host system at a time over an ADO connection through the
' IBMDA400 provider, and for tracking which local processes hold connections, as listed in an XML
' file. GetxmlPath must run first to set the file path that getConnections and removeDeadJobs
' read; getConnections drops entries for exited processes and fills ConnectionList, which
' showJobStatus and EndVPJob index into. OpenSystem opens cn and settles wrkProdLib, after which
' requests go through runAS400pgm as one fixed-layout character buffer, AS400parm, that the host
' program rewrites in place and callers then read by character position. The last two functions
' turn durations into h:mm:ss.t text.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Win32
Imports System.Xml
Imports System.Xml.XPath
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modStatus

    Public Const GALRINOR_KEY As String = "SOFTWARE\SEQUEL ViewPoint"

    ''' <summary>
    ''' The one connection shared by every call in this module; OpenSystem decides which system it
    ''' points at.
    ''' </summary>
    Public cn As New ADODB.Connection
    ''' <summary>
    ''' Replaced by a new Command on each runAS400pgm or runAS400cmd call, so it only ever holds the
    ''' latest request.
    ''' </summary>
    Public cm As New ADODB.Command
    ''' <summary>
    ''' Request and reply buffer shared by all host calls. Assigning Value pads it with spaces to
    ''' 32760 characters, so each caller starts by assigning its command name, which clears whatever
    ''' the previous call left behind.
    ''' </summary>
    Public AS400parm As New VB6.FixedLengthString(32760)
    ''' <summary>
    ''' Set once by GetxmlPath, which returns early while it is non-empty.
    ''' </summary>
    Public mvarFilename As String 'This is the name of the XML file.  Include drive and path.

    ''' <summary>
    ''' Always has at least element 0 after getConnections; when no live entries exist, that
    ''' element's system is Nothing, which showJobStatus checks.
    ''' </summary>
    Public ConnectionList() As ConnectionStruct
    ''' <summary>
    ''' Name of the system cn is open to, or empty; OpenSystem skips reconnecting when it matches.
    ''' </summary>
    Public ConnectedSystem As String
    ''' <summary>
    ''' Product library name, used both inside request buffers and in the CALL path to the host
    ''' program.
    ''' </summary>
    Public wrkProdLib As String

    Public gbDebugLogging As Boolean
    Public gbShowVPJobs As Boolean
    Public gbVPEndJob As Boolean

    Public bDebugPrint As Boolean

    Public bWhen As Boolean
    Public sWhat As String
    Public Where() As String
    Public WhereSize As Short
    Public WhereLastItem As Short

    Public sJobInfo As ADMVP_JID
    Public JobEnded As Boolean

    Private Const WANT_FREE_PERCENT As Double = 0.1 '      10 percent
    Private Const MIN_FREE As Short = 10

    Public sJobElapse As ADMVP_JED

    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' One row per system entry under a still-running process in the XML file.
    ''' </summary>
    Public Structure ConnectionStruct
        Public ProcessID As String
        Public system As String
        Public job As String
        Public user As String
        Public description As String
        Public connectionTime As String
    End Structure

    Public Structure ADMVP_JED
        Public JobName As String
        Public JobUser As String
        Public jobNbr As String
        Public ElapsedTime As Double
        Public DiskIO As Double
        Public ProcUnitPcnt As Integer
        Public ProcDbasePcnt As Integer '  'Processing Unit and Database Processing percent respectively
        Public ProcUnitTime As Double
        Public ProcDbaseTime As Double
        Public LockWait As Double
        Public PageFault As Double
    End Structure

    Public Structure ADMVP_JID
        Public JobName As String
        Public JobUser As String
        Public jobNbr As String
        Public JobSts As String
        Public JobType As String
        Public JobSubType As String
        Public SubSystem As String
        Public RunPty As Integer
        Public SystemPoolId As Integer
        Public ProcTime As Double
        Public AuxIO As Double
        Public Response As Double
        Public FuncType As String
        Public FuncName As String
        Public ActiveSts As String
        Public ActiveEndSts As String
        Public MsgReply As String
    End Structure

    Sub GetxmlPath()

        If Len(mvarFilename) > 0 Then Exit Sub

        Dim AppDataDir As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        ' InStrRev gives a 1-based position, so Substring(0, pos - 1) keeps the text before the
        ' last separator; for a path ending "\Company\Product\Version" this step drops "\Version".
        AppDataDir = AppDataDir.Substring(0, InStrRev(AppDataDir, IO.Path.DirectorySeparatorChar) - 1) 'gets rid of version
        AppDataDir = AppDataDir.Substring(0, InStrRev(AppDataDir, IO.Path.DirectorySeparatorChar) - 1) 'gets rid of product name
        My.Computer.FileSystem.DeleteDirectory(AppDataDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        AppDataDir = AppDataDir.Substring(0, InStrRev(AppDataDir, IO.Path.DirectorySeparatorChar) - 1) 'gets rid of companyName
        AppDataDir = AppDataDir & IO.Path.DirectorySeparatorChar & "SEQUEL ViewPoint"
        Call My.Computer.FileSystem.CreateDirectory(AppDataDir)
        ' The resulting file sits in a "SEQUEL ViewPoint" folder beside the company-level folder.
        mvarFilename = My.Computer.FileSystem.CombinePath(AppDataDir, "VPjobs.xml")

    End Sub

    Sub getConnections()

        Dim k As Integer
        Dim xmlNodes As XmlElement
        Dim childNodes As XmlElement
        Dim processID As String
        Dim xmlConnectionList As XmlDocument = New XmlDocument
        Dim aProcess As New Process

        ' Starting from a single empty element means a file with no live entries still leaves
        ' ConnectionList(0) readable.
        ReDim ConnectionList(0)
        k = 0
        'Throw away any processIDs that no longer exist then refresh the data.
        If removeDeadJobs() = 0 Then
            ReDim ConnectionList(0)
        End If
        xmlConnectionList.Load(mvarFilename)
        ' Expected layout is root, then one element per process with an ID attribute, then one
        ' child per system with name, job, user and time attributes.
        For Each xmlNodes In xmlConnectionList.DocumentElement.ChildNodes
            processID = xmlNodes.GetAttribute("ID")
            Try
                ' Used only as a liveness probe: it throws when no process has that ID (or the ID
                ' is not numeric), and the Catch then skips every child of that process.
                Process.GetProcessById(processID)
                For Each childNodes In xmlNodes.ChildNodes
                    ' Grows by one per child, so k ends equal to the number of entries loaded.
                    ReDim Preserve ConnectionList(k)
                    With ConnectionList(k)
                        .ProcessID = processID
                        .system = childNodes.GetAttribute("name")
                        .job = childNodes.GetAttribute("job")
                        .user = childNodes.GetAttribute("user")
                        .connectionTime = childNodes.GetAttribute("time")
                        .description = .system & " (" & .user & "/" & .job & ")"
                    End With
                    k = k + 1
                Next
            Catch
                'do nothing
            End Try
        Next

    End Sub

    Function removeDeadJobs() As Integer

        Dim xmlNodes As XmlElement
        Dim processID As String
        Dim xmlConnectionList As XmlDocument = New XmlDocument
        Dim aProcess As New Process
        Dim index As Integer

        Dim write As Boolean = False

        ' Counts the processes still running; getConnections only checks whether it is zero.
        removeDeadJobs = 0

        xmlConnectionList.Load(mvarFilename)
        'use of index is to allow deletion of a node list
        For index = xmlConnectionList.DocumentElement.ChildNodes.Count - 1 To 0 Step -1
            xmlNodes = xmlConnectionList.DocumentElement.ChildNodes(index)
            processID = xmlNodes.GetAttribute("ID")
            Try
                Process.GetProcessById(processID)
                removeDeadJobs = removeDeadJobs + 1
            Catch
                xmlNodes.ParentNode.RemoveChild(xmlNodes)
                write = True
            End Try
        Next
        ' The file is rewritten only when at least one node was removed.
        If write Then
            xmlConnectionList.Save(mvarFilename)
        End If

    End Function

    Sub showJobStatus(ByRef jobIndex As Integer)

        ' Catches the empty placeholder element that getConnections leaves when no live entries
        ' exist.
        If ConnectionList(jobIndex).system Is Nothing Then
            MessageBox.Show("No active jobs to show")
            Exit Sub
        End If
        ' Reuses the current connection when the job's system is already the connected one.
        If OpenSystem(ConnectionList(jobIndex).system) Then
            frmJobStatus.showJobStatus(jobIndex)
            ' The tray form is hidden only when it is in its normal window state.
            If frmTray.WindowState = FormWindowState.Normal Then
                frmTray.Visible = False
            End If
        End If
    End Sub

    Function EndVPJob(ByRef jobIndex As Short, ByRef withJobLog As Boolean) As Boolean

        Dim wrkRSN As Short

        ' Reason code sent to the host: 0 when a job log is wanted, 1 otherwise.
        If withJobLog = True Then
            wrkRSN = 0
        Else
            wrkRSN = 1
        End If

        ' Buffer layout: 1-10 command name, 11-20 library, 21 result flag, 22-31 and 32-41 job
        ' name and user, 42-47 job number, 48 reason code. Each Mid writes at most the given
        ' length, so shorter values leave trailing spaces.
        AS400parm.Value = "CLNUPVPJOB"
        Mid(AS400parm.Value, 11, 10) = wrkProdLib
        Mid(AS400parm.Value, 21, 1) = Nothing
        Mid(AS400parm.Value, 22, 10) = "QZRCSRVS"
        Mid(AS400parm.Value, 32, 10) = "QUSER"
        Mid(AS400parm.Value, 42, 6) = ConnectionList(jobIndex).job
        Mid(AS400parm.Value, 48, 1) = CStr(wrkRSN)

        ' Passing the Value property ByRef copies the rewritten buffer back into AS400parm after
        ' the call.
        runAS400pgm(AS400parm.Value)

        ' Only a "1" in position 21 counts as success; JobEnded mirrors the return value for
        ' callers that read it later.
        If Mid(AS400parm.Value, 21, 1) <> "1" Then
            EndVPJob = False
            JobEnded = False
        Else
            EndVPJob = True
            JobEnded = True
        End If

    End Function

    Function OpenSystem(ByRef sysName As String) As Boolean


        On Error GoTo errCantConnect

        ' No check is made that cn is still open when the names match.
        If ConnectedSystem = sysName Then
            OpenSystem = True
            Exit Function
        End If

        Cursor.Current = Cursors.WaitCursor    'Set cursor to hour glass

        ' Closed first because ADO will not open a connection object that is already open. The
        ' system is forgotten with it, so a failed open below is not taken for it later.
        If cn.State = ObjectStateEnum.adStateOpen Then
            cn.Close()
            ConnectedSystem = ""
        End If
        ' Any failure here jumps to errCantConnect, which shows each ADO error and returns False.
        cn.Open("Provider=IBMDA400;Data Source=" & sysName & ";")

        ' The registry is read again on each retry, so a library name set while the message box is
        ' open is picked up.
        Do
            wrkProdLib = GetProductLibrary(sysName)

            If wrkProdLib = "" Then
                If MsgBox("A connection cannot be made to the Administrator Component without a valid SEQUEL product library.", MsgBoxStyle.RetryCancel) = MsgBoxResult.Cancel Then
                    Cursor.Current = Cursors.Default    'Set cursor to normal
                    Exit Function
                End If
            Else
                Exit Do
            End If

        Loop

        ' CHKOBJ is used as an existence test: runAS400cmd returns False when the command raises
        ' an error.
        If Not runAS400cmd("CHKOBJ " & wrkProdLib & "/ADMVPAPI *PGM") Then
            MsgBox(sysName & " is not set up for SEQUEL Administration")
            Cursor.Current = Cursors.Default    'Set cursor to normal
            Exit Function
        End If

        ConnectedSystem = sysName

        Cursor.Current = Cursors.Default    'Set cursor to normal

        OpenSystem = True
        Exit Function

errCantConnect:
        Cursor.Current = Cursors.Default    'Set cursor to normal
        Dim er As ADODB.Error
        For Each er In cn.Errors
            MsgBox(er.Description)
        Next
        OpenSystem = False
        Exit Function

    End Function
    Sub CloseSystem()

        On Error Resume Next
        cn.Close()
        ' After this, ConnectedSystem is empty, so OpenSystem's same-system shortcut no longer
        ' applies.
        cm = Nothing
        cn = Nothing

        ConnectedSystem = ""

    End Sub


    Function chkValidKey() As Boolean
        'Returns True if current Key has not expired.
        AS400parm.Value = "CHKKEY    "
        ' Same layout as the other requests: library at 11 and the host's result flag at 21.
        Mid(AS400parm.Value, 11) = wrkProdLib
        Mid(AS400parm.Value, 21) = ""

        runAS400pgm(AS400parm.Value)

        ' Only "0" means expired; any other character, including an untouched space, returns True.
        If Mid(AS400parm.Value, 21, 1) = "0" Then
            chkValidKey = False
        Else
            chkValidKey = True
        End If

    End Function

    Sub NoAutMsg(ByRef xTitle As String)
        'Displays message stating you are not authorized to do this function.
        'xTitle - Title of msg box
        MsgBox("You are not authorized to this function.", MsgBoxStyle.Exclamation, xTitle)
        Exit Sub

    End Sub

    Sub runAS400pgm(ByRef AS400parm As String)

        On Error GoTo cannotExecuteCommand

        Dim pCnt As Short
        Dim pLen As Short
        Dim pO As Object

        pLen = Len(AS400parm)

        ' A new Command each call keeps parameters from an earlier call from piling up on cm.
        cm = New ADODB.Command

        cm.ActiveConnection = cn

        cm.CommandText = "{{CALL /qsys.lib/" & Trim(wrkProdLib) & ".lib/admvpapi.pgm(?)}}"
        ' The whole buffer is one input/output character parameter whose length equals the string
        ' passed in, so the host can rewrite any position.
        pO = cm.CreateParameter("rtn", DataTypeEnum.adChar, ParameterDirectionEnum.adParamInputOutput, pLen, AS400parm)
        cm.Parameters.Append(pO)

        cm.Prepared = True
        cm.Execute()
        cm.Prepared = False

        ' This ByRef assignment is what returns the host's reply to the caller. Because the error
        ' handler uses Resume Next, this line still runs after a failed Execute, once the errors
        ' have been shown.
        AS400parm = cm.Parameters.Item(0).Value
        Exit Sub

cannotExecuteCommand:
        Dim errloop As ADODB.Error
        For Each errloop In cn.Errors
            MsgBox(errloop.Description)
        Next
        Resume Next

    End Sub

    Function GetProductLibrary(ByRef systemName As String) As String
        '
        'This code sets the product library name.  Some accounts use a
        'product library name other than the default; it can be set
        'in the registry for each system.
        '
        Dim productLibraryNameKey As RegistryKey = Nothing
        Dim tempString As String = ""

        'get Product Library Name from registery
        On Error Resume Next
        ' Per-system key under the same registry path as GALRINOR_KEY; On Error Resume Next keeps
        ' a missing key or value from stopping the check.
        productLibraryNameKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & systemName, False)
        If productLibraryNameKey IsNot Nothing Then
            tempString = productLibraryNameKey.GetValue("ProductLibrary")
        End If

        tempString = UCase(tempString)
        ' When the registry gives nothing, the check runs on an empty library name. A "SEQUELU#"
        ' value that fails the check is mapped to "SEQUELU" without checking that name.
        If Not runAS400cmd("CHKOBJ " & tempString & "/ADMVPAPI *PGM") Then
            If tempString = "SEQUELU#" Then
                GetProductLibrary = "SEQUELU"
            Else
                GetProductLibrary = ""
            End If
        Else
            GetProductLibrary = tempString
        End If
        Exit Function

    End Function

    Function runAS400cmd(ByVal cmd As String) As Boolean

        On Error GoTo cannotCheckOBJ

        cm = New Command
        cm.ActiveConnection = cn
        ' Returns True whenever Execute raises no error; no result set is read.
        cm.CommandText = "{{" & cmd & "}}"
        cm.Execute()
        runAS400cmd = True
        Exit Function

        'Get an error if you cannot check for the SEQUEL* product library
cannotCheckOBJ:
        Dim er As ADODB.Error
        For Each er In cn.Errors
        Next

        runAS400cmd = False

    End Function

    Function GetJobInfoData(ByVal xJob As String, Optional ByRef jobi1000 As Boolean = False, Optional ByRef DataReset As Boolean = False) As Boolean
        'Populates the array with the requested Job information.
        'xJob-Qualified Job Name
        'jobi1000 - True if adding the JOBI1000
        'dataReset - Used to reset the JOBI1000 data to 0 and set job status to "RESET"

        On Error Resume Next

        If xJob = "" Then
            GetJobInfoData = False
            Exit Function
        End If

        ' Request layout: library at 11, qualified job name from 22, optional format name at 48,
        ' reset flag at 56. Reply fields are read from fixed positions, with the success flag at
        ' 21.
        AS400parm.Value = "GETJOBDTA "
        Mid(AS400parm.Value, 11) = wrkProdLib
        Mid(AS400parm.Value, 22) = xJob

        If jobi1000 Then Mid(AS400parm.Value, 48) = "JOBI1000"
        If DataReset Then
            Mid(AS400parm.Value, 56) = "1"
        Else
            Mid(AS400parm.Value, 56) = "0"
        End If

        runAS400pgm(AS400parm.Value)

        If Mid(AS400parm.Value, 21, 1) <> "1" Then
            GetJobInfoData = False
        Else
            With sJobInfo
                .JobName = Trim(Mid(AS400parm.Value, 22, 10))
                .JobUser = Trim(Mid(AS400parm.Value, 32, 10))
                ' Pads the job number to six digits, so "123" becomes "000123"; sJobElapse keeps
                ' the trimmed form instead.
                .jobNbr = VB6.Format(Mid(AS400parm.Value, 42, 6), "000000")
                .JobSts = Trim(Mid(AS400parm.Value, 48, 10))
                .JobType = Trim(Mid(AS400parm.Value, 58, 1))
                .JobSubType = Trim(Mid(AS400parm.Value, 59, 1))
                .SubSystem = Trim(Mid(AS400parm.Value, 60, 10))
                .RunPty = CInt(Val(Mid(AS400parm.Value, 70, 9)))
                .SystemPoolId = CInt(Val(Mid(AS400parm.Value, 79, 9)))
                .ProcTime = Val(Mid(AS400parm.Value, 88, 9))
                .AuxIO = Val(Mid(AS400parm.Value, 97, 9))
                .Response = Val(Mid(AS400parm.Value, 106, 9))
                .FuncType = Trim((Mid(AS400parm.Value, 115, 1)))
                .FuncName = Trim(Mid(AS400parm.Value, 116, 10))
                .ActiveSts = Trim(Mid(AS400parm.Value, 126, 4))
                .ActiveEndSts = Trim(Mid(AS400parm.Value, 130, 4))
                .MsgReply = Trim(Mid(AS400parm.Value, 134, 1))
            End With
            With sJobElapse
                .JobName = Trim(Mid(AS400parm.Value, 22, 10))
                .JobUser = Trim(Mid(AS400parm.Value, 32, 10))
                .jobNbr = Trim(Mid(AS400parm.Value, 42, 6))
                ' Under On Error Resume Next, a field whose text CDbl or CInt cannot convert keeps
                ' its previous value instead of stopping the function.
                .ElapsedTime = CDbl(Trim(Mid(AS400parm.Value, 135, 15)))
                .DiskIO = CDbl(Trim(Mid(AS400parm.Value, 150, 15)))
                .ProcUnitPcnt = CInt(Trim(Mid(AS400parm.Value, 165, 9)))
                .ProcDbasePcnt = CInt(Trim(Mid(AS400parm.Value, 174, 9)))
                .ProcUnitTime = CDbl(Trim(Mid(AS400parm.Value, 183, 15)))
                .ProcDbaseTime = CDbl(Trim(Mid(AS400parm.Value, 198, 15)))
                .LockWait = CDbl(Trim(Mid(AS400parm.Value, 213, 15)))
                .PageFault = CDbl(Trim(Mid(AS400parm.Value, 228, 15)))
            End With
            GetJobInfoData = True

        End If
    End Function
    ''' <summary>
    ''' Hours are not padded; 3,723,456 ms gives hh 1, then 123,456 left gives nn 2, then 3,456
    ''' gives ss 3 and tenths Fix(456/100) = 4, so the result is "1:02:03.4".
    ''' </summary>
    Function fmtMilliseconds(ByVal milliseconds As Double) As String

        Dim hh As Long
        Dim nn As Long
        Dim ss As Long
        Dim tenths As Long
        Dim tt As Double

        tt = milliseconds
        hh = Fix(tt / 3600000)
        tt = tt - (hh * 3600000)
        nn = Fix(tt / 60000)
        tt = tt - (nn * 60000)
        ss = Fix(tt / 1000)
        tenths = Fix((tt - (ss * 1000)) / 100)
        fmtMilliseconds = CStr(hh) & ":" & Format(nn, "00") _
            & ":" & Format(ss, "00") & "." & Format(tenths, "0")

    End Function

    Function fmtSeconds(ByVal Seconds As Double) As String

        Dim hh As Long
        Dim nn As Long
        Dim ss As Integer
        Dim tt As Double

        tt = Seconds
        hh = Fix(tt / 3600)
        tt = tt - (hh * 3600)
        nn = Fix(tt / 60)
        tt = tt - (nn * 60)
        ' Assigning the Double to an Integer rounds rather than truncates: 3725.6 s leaves 5.6,
        ' which becomes 6, giving "1:02:06.0"; the tenths digit is always 0.
        ss = tt
        fmtSeconds = CStr(hh) & ":" & Format(nn, "00") & ":" & Format(ss, "00") & ".0"

    End Function

End Module
