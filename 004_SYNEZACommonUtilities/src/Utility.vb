' Shared helpers for a Windows Forms client: launching programs through ShellExecute and turning
' its error codes into text, pausing and resuming window redraw, checking keyed characters and
' digit strings, reformatting amounts and dates, and writing a per-process debug log. Every member
' is Shared and the private constructor blocks instantiation. The path properties build their
' folder on first access, cache it in a shared field and return the cached string afterwards.
' LogPath depends on ApplicationDataPath and cleans out old logs on first use. DebugPrint writes
' only while gbDebugLogging is True: the first write truncates the file and adds a header, and
' later writes append.
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Text
Imports System.IntPtr
Imports System.IO
Imports System.Runtime.InteropServices
Imports SYNEZA.Common.Utilities.NativeMethods

Namespace Global.SEQUEL.Common.Utilities
Public NotInheritable Class Utility
  ''' <summary>
  ''' Window message whose wParam switches drawing off (0) or back on (1), used by FreezeWindow and
  ''' UnfreezeWindow.
  ''' </summary>
  Private Const WM_SETREDRAW = &HB
  Public Const AppShowNormal As Short = 1
  Public Const SW_SHOWNORMAL As Short = 1

  'Shell Errors
  Private Const SE_ERR_FNF As Short = 2
  Private Const SE_ERR_PNF As Short = 3
  Private Const SE_ERR_ACCESSDENIED As Short = 5
  Private Const SE_ERR_OOM As Short = 8
  Private Const SE_ERR_DLLNOTFOUND As Short = 32
  Private Const SE_ERR_SHARE As Short = 26
  Private Const SE_ERR_ASSOCINCOMPLETE As Short = 27
  Private Const SE_ERR_DDETIMEOUT As Short = 28
  Private Const SE_ERR_DDEFAIL As Short = 29
  Private Const SE_ERR_DDEBUSY As Short = 30
  Private Const SE_ERR_NOASSOC As Short = 31
  Private Const ERROR_BAD_FORMAT As Short = 11

  Private Const GALRINOR_KEY As String = "SOFTWARE\SYNEZA ViewPoint"

  Private Sub New()
  End Sub

  Public Enum NotifyPolicy
    GlobalPolicy
    LogOnlyPolicy
    NotifyPolicy
  End Enum

  ''' <summary>
  ''' DebugPrint touches the log file only while this is True.
  ''' </summary>
  Public Shared gbDebugLogging As Boolean
  ''' <summary>
  ''' Becomes True once the header has been written. After that, every DebugPrint call appends
  ''' instead of truncating.
  ''' </summary>
  Private Shared bDebugInit As Boolean

  Private Shared _fileFieldQualification As Boolean
  Private Shared _fieldQualifier As Short
  Private Shared mvarRoamingAppDataPath As String
  Private Shared mvarTempPathViewpoint As String
  Private Shared mvarViewpointLogPath As String
  Private Shared _viewpointAppDataDirectory As String

  ''' <summary>
  ''' The Like pattern matches any text that contains a non-digit, so the negation accepts digits
  ''' only: "123" gives True, while "-5" and "1.0" give False. Nothing gives False, and an empty
  ''' value skips both branches and returns the default False.
  ''' </summary>
  Public Shared Function IsInteger(ByVal value As Object) As Boolean
    'returns true if value can be converted to an integer
    If value Is Nothing Then
      Return False
    ElseIf Len(value) > 0 Then
      Return Not value.ToString Like "*[!0-9]*"
    End If
  End Function

  ''' <summary>
  ''' Suspends painting of the window. Pair each call with UnfreezeWindow, or the window stays
  ''' unpainted.
  ''' </summary>
  Public Shared Sub FreezeWindow(ByVal handle As IntPtr)

    SendMessage(handle, WM_SETREDRAW, Zero, Zero)

  End Sub

  ''' <summary>
  ''' Turns drawing back on. This does not repaint by itself, so callers usually need to invalidate
  ''' or refresh the control afterwards.
  ''' </summary>
  Public Shared Sub UnfreezeWindow(ByVal handle As IntPtr)

    SendMessage(handle, WM_SETREDRAW, New IntPtr(1), Zero)

  End Sub

  ''' <summary>
  ''' Splits request into program and arguments and starts it with ShellExecute. A non-zero
  ''' ExternalException carrying GetShellError's text is thrown for results of 32 or below, and any
  ''' larger result is returned.
  ''' </summary>
  Public Shared Function RunAppRequest(ByVal parent As IntPtr, ByVal request As String, ByVal windowType As Integer) As System.IntPtr

    If request Is Nothing Then
      Throw New ArgumentNullException(My.Resources.ExceptionRequestNull)
    End If

    Dim lret As IntPtr
    Dim execStart As Integer
    Dim progName As String
    Dim progParms As String

    'look for the closing quote to break request into program name and parameters
    If request.StartsWith("""") Then
      ' The closing quote is searched from index 2. For "ab" -x this finds index 3, so the program
      ' is "ab" and the parameters are " -x" once the leading quotes are stripped. A quoted
      ' request without a closing quote gives -1 here, and the Substring below then throws.
      execStart = request.IndexOf("""", 2)
    Else
      ' An unquoted request is treated as a program name only, and the parameters are empty.
      execStart = request.Length
    End If

    progName = request.Substring(0, execStart)
    While progName.StartsWith("""")
      progName = progName.Substring(1, progName.Length - 1)
    End While

    progParms = request.Substring(execStart)
    While progParms.StartsWith("""")
      progParms = progParms.Substring(1, progParms.Length - 1)
    End While

    ' The verb and directory are passed empty. windowType becomes the show command, for example
    ' SW_SHOWNORMAL.
    lret = ShellExecute(parent, "", progName, progParms, "", windowType)

    ' Results of 32 or below are ShellExecute error codes. They are turned into a message and thrown.
    If lret.ToInt32 <= 32 Then
      Throw New ExternalException(GetShellError(lret))
    End If

    Return lret

  End Function

  ''' <summary>
  ''' This maps ShellExecute codes of 32 or below to text. Any other value returns an empty string.
  ''' </summary>
  Private Shared Function GetShellError(ByRef lErrCode As IntPtr) As String
    Dim sErrMsg As String = ""

    If lErrCode.ToInt32 <= 32 Then

      Select Case lErrCode.ToInt32
        Case SE_ERR_FNF 'The specified file was not found
          sErrMsg = "File not found"
        Case SE_ERR_PNF 'The specified path was not found
          sErrMsg = "Path not found"
        Case SE_ERR_ACCESSDENIED 'The operating system denied access to the specified file
          sErrMsg = "Access denied"
        Case SE_ERR_OOM 'The operating system is out of memory or resources
          sErrMsg = "Out of memory"
        Case SE_ERR_DLLNOTFOUND
          sErrMsg = "DLL not found"
        Case SE_ERR_SHARE
          sErrMsg = "A sharing violation occurred"
        Case SE_ERR_ASSOCINCOMPLETE
          sErrMsg = "Incomplete or invalid file association"
        Case SE_ERR_DDETIMEOUT 'The timeout period from a dynamic data exchange (DDE) was exceeded
          sErrMsg = "DDE Time out"
        Case SE_ERR_DDEFAIL 'The dynamic-data-exchange (DDE) transaction failed.
          sErrMsg = "DDE transaction failed"
        Case SE_ERR_DDEBUSY 'The dynamic-data-exchange (DDE) is busy
          sErrMsg = "DDE busy"
        Case SE_ERR_NOASSOC 'The filename association is not available
          sErrMsg = "No association for file extension"
        Case ERROR_BAD_FORMAT
          sErrMsg = "Invalid EXE file or error in EXE image"
        ' Values of 32 or below that are not listed, including 0 and negatives, fall here.
        Case Else
          sErrMsg = "Unknown error"
      End Select

    End If

    Return sErrMsg
  End Function

  ''' <summary>
  ''' Used to filter keystrokes. Rejected characters beep and return False.
  ''' </summary>
  Public Shared Function IsValidNameCharacter(ByVal keyed As Char) As Boolean
    Dim fResult As Boolean = True

    ' Converting to upper case first lets lower-case letters pass the "@" to "Z" range test.
    keyed = System.Char.ToUpper(keyed, CultureInfo.CurrentCulture)

    ' Space and control characters (code 32 or less) are always accepted. For example, '-' (code
    ' 45) lies below "@" and is not in the list, so it is rejected, while 'a' becomes 'A' and
    ' passes.
    If keyed > Chr(32) Then
      If ((keyed < "@") OrElse (keyed > "Z")) AndAlso _
         ("0123456789$#_.*""§ÆØÅÄÖ£¥ÃÕÑàÐ".IndexOf(keyed) = -1) Then
        Beep()
        fResult = False
      End If
    End If

    Return fResult

  End Function

  Private Shared _filePath As String

#Region "New Logging Implementation"
  ''' <summary>
  ''' Built once per process from ApplicationDataPath plus "Logs". The file name carries a timestamp
  ''' down to milliseconds, so each process gets its own file.
  ''' </summary>
  Public Shared ReadOnly Property LogPath() As String
    Get
      If String.IsNullOrEmpty(_filePath) Then
        Dim logDirectory As String = ""
        logDirectory = System.IO.Path.Combine(ApplicationDataPath, "Logs")
        If Not Directory.Exists(logDirectory) Then
          Directory.CreateDirectory(logDirectory)
        End If
        ' _filePath is assigned before the cleanup runs. If cleanup throws, later calls return the
        ' cached path without trying the cleanup again.
        _filePath = logDirectory & String.Format("\VPlog_{0}.txt", Now.ToString("MMddyyyy_HHmmssfff"))

        'Cleanup old logs
        CleanupOldLogs(logDirectory)
      End If
      Return _filePath
    End Get
  End Property

  ''' <summary>
  ''' The folder under local (non-roaming) application data is created on first access and cached.
  ''' </summary>
  Public Shared ReadOnly Property ApplicationDataPath() As String
    Get
      If String.IsNullOrEmpty(_viewpointAppDataDirectory) Then
        Dim path As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Viewpoint")
        If (Not System.IO.Directory.Exists(path)) Then
          System.IO.Directory.CreateDirectory(path)
        End If
        _viewpointAppDataDirectory = path
      End If
      Return _viewpointAppDataDirectory
    End Get
  End Property

  ''' <summary>
  ''' Deletes only files named VPlog_*.txt, and the extension test is case-sensitive. TimeSpan.Days
  ''' is truncated, so a file 7 days and 23 hours old has Days = 7 and is kept.
  ''' </summary>
  Private Shared Sub CleanupOldLogs(ByVal logDirectory As String)
    Dim folder As New System.IO.DirectoryInfo(logDirectory)
    Dim fileInfo() As IO.FileInfo
    fileInfo = folder.GetFiles()
    For Each fi As IO.FileInfo In fileInfo
      If fi.Name.StartsWith("VPlog_") AndAlso fi.Extension.Equals(".txt") Then
        'Is this file greater than 7 days old?
        If (Now - fi.CreationTime).Days > 7 Then
          fi.Delete()
        End If
      End If
    Next
  End Sub

#End Region

  Public Overloads Shared Sub DebugPrint(ByVal debugMsg As String)
    DebugPrint(debugMsg, True)
  End Sub

  ''' <summary>
  ''' Each call opens the log, writes one timestamped line and closes it again. The "hh" format
  ''' gives a 12-hour clock time.
  ''' </summary>
  Public Overloads Shared Sub DebugPrint(ByVal debugMsg As String, ByVal show As Boolean)
    Dim access As String = ""
    Dim fixLevel As String = ""
    Dim logOutput As StreamWriter = Nothing
    Dim stringWithTime As String = $"{Format(Now, "hh:mm:ss:fff")} "
    If gbDebugLogging Then
      Try
        If bDebugInit = False Then
          Dim os As OperatingSystem = System.Environment.OSVersion

          ' The first call writes the header and then the message. It opens with append False, so each process
          ' starts its log file fresh.
          logOutput = New StreamWriter(LogPath, False)
          logOutput.WriteLine(String.Format(My.Application.Culture, "ViewPoint Debug Logging - {0}", Now))
          logOutput.WriteLine(String.Format(My.Application.Culture, "ViewPoint EXE Version: {0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Build, Format(My.Application.Info.Version.Revision, "00#")))

          ClientAccess.GetFixLevel(access, fixLevel)
          logOutput.WriteLine(String.Format(My.Application.Culture, "ClientAccessLevel: - {0} {1}", access, fixLevel))
          logOutput.WriteLine(String.Format(My.Application.Culture, "Windows Version: {0} {1}, {2}", My.Computer.Info.OSFullName, os.ServicePack.ToString(), os.Version.ToString()))
          logOutput.WriteLine(String.Format(My.Application.Culture, "Windows User Roles:" & GetUserRoles()))
          ' bDebugInit is set only after the header and the first message are written. If any
          ' header step throws, the next call truncates the file again.
          logOutput.WriteLine($"{stringWithTime}{debugMsg}")
          bDebugInit = True
        Else
          'Try to write the log without starting a new stream
          Try
            ' When the append fails, one retry is made after pumping Windows messages. A second
            ' failure goes to the outer Catch and the message is lost.
            logOutput = New StreamWriter(LogPath, True)
            logOutput.WriteLine($"{stringWithTime}{debugMsg}")
          Catch ioEx As Exception
            ' Pump the Windows event queue
            System.Windows.Forms.Application.DoEvents()
            ' try again
            logOutput = New StreamWriter(LogPath, True)
            logOutput.WriteLine($"{stringWithTime}{debugMsg}")
          End Try
        End If
      Catch exc As Exception
        If Debugger.IsAttached Then

        End If
      Finally
        If logOutput IsNot Nothing Then
          logOutput.Close()
        End If
      End Try
    End If

    If Debugger.IsAttached Then

    End If
  End Sub

  ''' <summary>
  ''' Logs the message, source and stack trace, plus one level of inner exception; deeper inner
  ''' exceptions are not written. Each line is a separate DebugPrint call, so each line gets its own
  ''' timestamp. A Nothing exception writes nothing.
  ''' </summary>
  Public Overloads Shared Sub DebugPrint(ByVal logException As Exception, ByVal policy As NotifyPolicy, ByVal show As Boolean)
    If logException IsNot Nothing Then
      DebugPrint(String.Format(My.Application.Culture, "An exception has occurred: {0}", logException.Message), show)
      DebugPrint(String.Format(My.Application.Culture, "{0}Source {1}", ControlChars.Tab, logException.Source))
      DebugPrint(String.Format(My.Application.Culture, "{0}Stack Trace {1}", ControlChars.Tab, logException.StackTrace))
      If logException.InnerException IsNot Nothing Then
        DebugPrint(String.Format(My.Application.Culture, "{0}Inner: {1}", ControlChars.Tab, logException.InnerException.Message), show)
        DebugPrint(String.Format(My.Application.Culture, "{0}{0}Source {1}", ControlChars.Tab, logException.InnerException.Source), show)
        DebugPrint(String.Format(My.Application.Culture, "{0}{0}Stack Trace {1}", ControlChars.Tab, logException.InnerException.StackTrace), show)
      End If
    End If
  End Sub

  Public Overloads Shared Sub DebugPrint(ByVal logException As Exception, ByVal policy As NotifyPolicy)
    DebugPrint(logException, policy, True)
  End Sub

  Public Shared Function GetLocaleInfo(ByVal LCType As Integer, ByRef lpLCData As String, ByVal cchData As Integer) As Integer

    ' Forwards to the native call with the current user's default locale in place of a
    ' caller-supplied one.
    Return NativeMethods.GetLocaleInfo(GetUserDefaultLCID(), LCType, lpLCData, cchData)

  End Function

  ''' <summary>
  ''' Returns the element count of the first dimension, not its upper bound. A 3-element array
  ''' (UBound 2) gives 3, an empty array gives 0 and Nothing gives 0.
  ''' </summary>
  Public Shared Function safeUbound(ByVal arrVar As Array) As Short

    'PLOP this routine in so we don't have to rewrite all code that calls "UBound()" in
    'VB6

    On Error Resume Next
    If arrVar Is Nothing Then
      Return 0
    Else
      Return CShort(UBound(arrVar, 1) + 1)
    End If
  End Function

  Public Shared Function GetQualificationPref() As Short

    Dim ret As Short

    ' The second argument passed is 0. Any non-zero stored setting, for example 5, collapses to 1,
    ' so callers only ever see 0 or 1.
    ret = RegUtil.GetGeneralSetting("QualificationPreference", 0)
    If ret = 0 Then
      'Contained: user specified retrieval, qualify the filename in the file parm to the FCN.
      ret = 0
    Else
      'Auto: guaranteed retrieval.  We qualify the filename before calling the FCN
      ret = 1
    End If

    Return ret

  End Function

  Public Shared Property FileFieldQualification() As Boolean
    Get
      Return _fileFieldQualification
    End Get
    Set(ByVal value As Boolean)
      _fileFieldQualification = value
    End Set
  End Property

  Public Shared Function FixQuotes(ByVal sText As String) As String
    ' Doubles each single quote for use inside a quoted SQL-style literal, so O'Brien becomes
    ' O''Brien.
    Return Replace(sText, "'", "''") + ""
  End Function

  ''' <summary>
  ''' formatString is ByRef: the caller's variable gets the trimmed value with its dashes removed. A
  ''' leading "CR" or a leading or trailing dash marks the value negative.
  ''' </summary>
  Public Shared Function RemoveEditing(ByRef formatString As String) As String
    Dim currentChar As String
    Dim concatChars As String = ""
    Dim isNegativeValue As Boolean

    formatString = Trim(formatString)
    If formatString.StartsWith("CR", StringComparison.CurrentCulture) Then
      isNegativeValue = True
    End If

    If formatString.StartsWith("-") OrElse formatString.EndsWith("-") Then
      isNegativeValue = True
    End If

    ' Every dash is removed after the sign has been recorded, so the sign is applied once at the
    ' end.
    formatString = formatString.Replace("-", "")

    If formatString.StartsWith("-") Then
      If formatString.Substring(1, 1) = "." Then
        formatString = $"-0{formatString.Substring(1)}"
      End If
    ElseIf formatString.StartsWith(".") Then
      formatString = $"0{formatString}"
    End If


    ' Only digits and dots are kept, which drops commas, currency signs and letters. For example,
    ' "1,234.50-" becomes "1234.50" and then "-1234.50", and "CR12.00" becomes "-12.00". Several
    ' dots are all kept.
    For i As Integer = 0 To formatString.Length - 1
      currentChar = formatString.Substring(i, 1)
      If "0123456789.".IndexOf(currentChar) >= 0 Then
        concatChars = $"{concatChars}{currentChar}"
      End If
    Next

    ' Input with no digits returns "0", or "-0" when it was marked negative.
    If concatChars.Length = 0 Then
      concatChars = "0"
    End If

    If isNegativeValue Then
      concatChars = $"-{concatChars}"
    End If

    Return concatChars
  End Function

  Public Shared Function GetTempDir() As String

    Dim sTDir As String

    sTDir = My.Computer.FileSystem.SpecialDirectories.Temp

    ' Makes sure the result ends with a backslash, so callers can append a file name directly.
    If Right(sTDir, 1) <> "\" Then
      sTDir = sTDir & "\"
    End If

    Return sTDir

  End Function

  ''' <summary>
  ''' A Nothing or empty path is ignored. Any error jumps to L0 and is logged instead of thrown, and
  ''' both log lines appear only while gbDebugLogging is True.
  ''' </summary>
  Public Shared Sub DeleteFile(ByVal sFile As String)

    On Error GoTo L0

    If Len(sFile) > 0 Then
      If My.Computer.FileSystem.FileExists(sFile) Then
        My.Computer.FileSystem.DeleteFile(sFile)
        DebugPrint(sFile & " was deleted.")
      End If
    End If
    Exit Sub
L0:
    DebugPrint(sFile & " was either not found or could not be deleted.")

  End Sub

  Public Shared Function GetUserRoles() As String
    Dim retRoles As String
    Dim sb As New StringBuilder
    ' The builder starts with one space, so a length above 1 means a role is already present and
    ' the next one needs a ", " separator. The leading space also separates the result from the
    ' "Windows User Roles:" label in the DebugPrint header.
    sb.Append(" ")
    Try
      If My.User.IsInRole(ApplicationServices.BuiltInRole.AccountOperator) = True Then sb.Append("AccountOperator")
      If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = True Then
        If sb.Length > 1 Then
          sb.Append(", Administrator")
        Else
          sb.Append("Administrator")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.BackupOperator) = True Then
        If sb.Length > 1 Then
          sb.Append(", BackupOperator")
        Else
          sb.Append("BackupOperator")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.Guest) = True Then
        If sb.Length > 1 Then
          sb.Append(", Guest")
        Else
          sb.Append("Guest")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.PowerUser) = True Then
        If sb.Length > 1 Then
          sb.Append(", PowerUser")
        Else
          sb.Append("PowerUser")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.PrintOperator) = True Then
        If sb.Length > 1 Then
          sb.Append(", PrintOperator")
        Else
          sb.Append("PrintOperator")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.Replicator) = True Then
        If sb.Length > 1 Then
          sb.Append(", Replicator")
        Else
          sb.Append("Replicator")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.SystemOperator) = True Then
        If sb.Length > 1 Then
          sb.Append(", SystemOperator")
        Else
          sb.Append("SystemOperator")
        End If
      End If
      If My.User.IsInRole(ApplicationServices.BuiltInRole.User) = True Then
        If sb.Length > 1 Then
          sb.Append(", User")
        Else
          sb.Append("User")
        End If
      End If
    Catch exc As Exception

    End Try

    Try
      If sb.Length > 1 Then
        retRoles = sb.ToString()
      Else
        ' No matching role gives " n/a", keeping the leading space.
        retRoles = " n/a"
      End If
    Catch exc As Exception
      retRoles = " n/a"
    End Try
    Return retRoles
  End Function

  Public Shared Property FieldQualifier() As Short
    Get
      Return _fieldQualifier
    End Get
    Set(ByVal value As Short)
      _fieldQualifier = value
    End Set
  End Property

  ''' <summary>
  ''' Reorders a date from the execution format and separator into the job format and separator.
  ''' With exec *USA, job *DMY and job separator ".", "m/d/y" becomes "d.m.y". Here i holds the
  ''' month part, j the day part and sDate the year part.
  ''' </summary>
  Public Shared Function GetValidDate(ByVal sData As String, ByVal sExecFormat As String,
                                     ByVal sExecSep As String, ByVal sJobFormat As String,
                                     ByVal sJobSep As String) As String
    Dim sDate As String = ""
    Dim i As String = ""
    Dim j As String = ""
    Dim work As String()
    Dim validDate As String

    ' *JOB and *FIELD take the job format but keep sExecSep as passed, unless that separator is
    ' itself "*JOB".
    If sExecFormat = "*JOB" Or sExecFormat = "*FIELD" Then
      sExecFormat = sJobFormat
    Else
      'if sExecFormat = *USA, then Exec Separator should be /
      If sExecFormat = "*USA" Then
        sExecSep = "/"

      ElseIf sExecFormat = "*EUR" Then
        'if sExecFormat = *EUR, then Exec Separator should be .
        sExecSep = "."

      ElseIf sExecFormat = "*ISO" Or sExecFormat = "*JIS" Then
        'if sExecFormat = *ISO, then Exec Separator should be -
        sExecSep = "-"

      End If
    End If
    If sExecSep = "*JOB" Then
      sExecSep = sJobSep
    End If
    ' Errors from here on are skipped. With too few parts, the missing ones stay empty, so "m/d"
    ' with a *DMY job and "." gives "d.m.". An unrecognised exec format leaves all three parts
    ' empty.
    On Error Resume Next
    sData = Trim(sData)
    ' "n/a" is passed through unchanged.
    If sData = "n/a" Then
      validDate = sData
    Else
      work = Split(sData, sExecSep, , CompareMethod.Text)
      Select Case sExecFormat
        Case "*MDY", "*USA"
          i = work(0)
          j = work(1)
          sDate = work(2)
        Case "*DMY", "*EUR"
          j = work(0)
          i = work(1)
          sDate = work(2)
        Case "*YMD", "*ISO", "*JIS"
          sDate = work(0)
          i = work(1)
          j = work(2)
      End Select

      Select Case sJobFormat
        Case "*MDY", "*USA"
          validDate = i & sJobSep & j & sJobSep & sDate
        Case "*DMY", "*EUR"
          validDate = j & sJobSep & i & sJobSep & sDate
        Case "*YMD", "*ISO", "*JIS"
          validDate = sDate & sJobSep & i & sJobSep & j
        ' An unrecognised job format returns an empty string.
        Case Else
          validDate = ""
      End Select

      ' Only changed values are logged, which makes each conversion traceable.
      If sData <> validDate Then
        DebugPrint("Common_Utility_GetValidDate: In=" & sData & " Out=" & validDate)
      End If
    End If

    Return validDate
  End Function

  ''' <summary>
  ''' Gets the full path to the Roaming Application Data storage location
  ''' </summary>

  Public Shared ReadOnly Property ViewpointRoamingAppDataPath() As String
    Get
      ' Uses the roaming application data folder, unlike ApplicationDataPath. CreateDirectory does
      ' nothing when the folder already exists, and the trailing separator lets names be appended
      ' directly.
      If String.IsNullOrEmpty(mvarRoamingAppDataPath) Then
        mvarRoamingAppDataPath = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Viewpoint\")
        System.IO.Directory.CreateDirectory(mvarRoamingAppDataPath)
      End If
      Return mvarRoamingAppDataPath
    End Get
  End Property


  Public Shared ReadOnly Property ViewpointTempPath() As String
    Get
      If String.IsNullOrEmpty(mvarTempPathViewpoint) Then
        ' A subfolder of the current user's temp path, created on first access and cached.
        mvarTempPathViewpoint = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Viewpoint\")
        Directory.CreateDirectory(mvarTempPathViewpoint)
      End If
      Return mvarTempPathViewpoint
    End Get
  End Property

  Private Shared ReadOnly Property ViewpointLogPath() As String
    Get
      If String.IsNullOrEmpty(mvarViewpointLogPath) Then
        ' A Logs folder under ViewpointTempPath. It is separate from the folder that LogPath
        ' writes to.
        mvarViewpointLogPath = System.IO.Path.Combine(ViewpointTempPath, "Logs\")
        Directory.CreateDirectory(mvarViewpointLogPath)
      End If
      Return mvarViewpointLogPath
    End Get
  End Property

  Private Shared Sub CleanupOldLogs()
    ' Applies the same 7-day rule as the other overload, but to the temp Logs folder.
    Dim folder As New System.IO.DirectoryInfo(ViewpointLogPath)
    Dim fileInfo() As IO.FileInfo
    fileInfo = folder.GetFiles()
    For Each fi As IO.FileInfo In fileInfo
      If fi.Name.StartsWith("VPlog_") AndAlso fi.Extension.Equals(".txt") Then
        'Is this file greater than 7 days old?
        If (Now - fi.CreationTime).Days > 7 Then
          fi.Delete()
        End If
      End If
    Next
  End Sub

  ''' <summary>
  ''' The random name is created as an empty file and closed at once, so the name exists on disk
  ''' before the path is returned. The caller owns the file and must delete it, for example with
  ''' DeleteFile.
  ''' </summary>
  Public Shared Function CreateTempFileName() As String
    Dim localFilePath As String

    localFilePath = Path.Combine(ViewpointTempPath, System.IO.Path.GetRandomFileName())

    System.IO.File.Create(localFilePath).Close()

    Return localFilePath
  End Function

End Class
End Namespace
