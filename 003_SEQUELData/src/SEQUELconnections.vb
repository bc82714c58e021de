' Keeps one connection object per host system name in a keyed collection, and exposes as a COM
' class the settings and helpers those connections share. These include a host error handle and
' its message text, the PC's regional number and date formats, registry-driven mode and install
' flags, temp files, shortcut profile files and SQL qualifier rewriting. Construction puts this
' instance in the shared Connections variable, creates the error handle, reads regional settings
' and picks where SQL is parsed, all before any connection is added. Add reuses or creates
' connections; Item and Remove use the same key conversion. Many properties read the registry or
' an API once and cache the result.
Imports Microsoft.VisualBasic.Compatibility
Imports SEQUEL.Parser
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

''' <summary>
''' ComClassAttribute takes the three GUID constants below as the COM class, interface and event
''' interface identifiers, so they must stay fixed for existing COM clients to keep binding.
''' </summary>
<ComClass(SEQUELconnections.ClassId, SEQUELconnections.InterfaceId, SEQUELconnections.EventsId)> _
Public Class SEQUELconnections
	Inherits MarshalByRefObject

	Implements IEnumerable

	Public Const ClassId As String = "96989a5a-58c8-4ab0-a983-114f8a5a6d92"
	Public Const InterfaceId As String = "89245a71-469c-4181-aa01-b38da3d874aa"
	Public Const EventsId As String = "1320970b-e8b0-405e-9452-ae239956e827"

	Public Declare Function IsWindow Lib "user32" (ByVal hwnd As Int32) As Int32

	''' <summary>
	''' The ANSI entry point writes into the String buffer the caller passes, so that buffer must
	''' already be sized to nBufferLength; the return value is the length of the path written.
	''' </summary>
	Public Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Int32, ByVal lpBuffer As String) As Int32

	''' <summary>
	''' Writes the generated full name into lpTempFileName, which must be pre-sized; a zero return
	''' means no file was created.
	''' </summary>
	Public Declare Function GetTempFileName Lib "kernel32" Alias "GetTempFileNameA" (ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Int32, ByVal lpTempFileName As String) As Int32

	Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Int32) As Int32

	' local collection to hold connection objects
	Private mCol As Collection
	''' <summary>
	''' Set to a single empty element by the constructor; the ConfiguredSystems getter treats an
	''' upper bound of 0 as "not yet filled" and queries the host list then.
	''' </summary>
	Private mvarConfiguredSystems() As String
	''' <summary>
	''' Cache for DefaultSystem; the lookup runs only while this is empty.
	''' </summary>
	Private mvarDefaultSystem As String = ""
	''' <summary>
	''' Error handle created in the constructor and passed to the host API calls, so that errorText
	''' can later fetch the text of the last failure.
	''' </summary>
	Private mvarErrorHandle As Int32
	Private mvarCommaSeparator As Boolean
	Private mvarLeadingZero As Boolean
	''' <summary>
	''' Holds exactly one character, the thousands separator found by getRegionalSettings.
	''' </summary>
	Private mvarDigitGroupingSymbol As New VB6.FixedLengthString(1)
	Private mvarPCcurrencySymbol As String = ""
	Private mvarPCDateFormat As String = ""
	Private mvarPCDateSep As String = ""
	Private mvarTooltips As ToolTip
	Private mvarProgress As Object
	Private mvarCOMFormHwnd As Int32 = 0
	Private mvarCOMFormWindow As IWin32Window = Nothing
	Private mvarAllowExcelInDashboard As Boolean = False
	Private mvarSwsServer As cSwsServer
	Private mvarMousePointer As Int32 = 0
	Private mvarVersion As String = ""

	Enum enum_mode
		host
		repository
	End Enum
	''' <summary>
	''' Starts as host; the Mode getter may switch it to repository from the registry.
	''' </summary>
	Private mvarMode As enum_mode = enum_mode.host

	''' <summary>
	''' Raised only through RaiseNotify, which discards any exception a handler throws.
	''' </summary>
	Public Event Notify(ByRef sMsg As String)

	Public Sub New()
		Class_Initialize_Renamed()
	End Sub

	Public ReadOnly Property IsShowCase
		Get
			' Any non-empty registry value counts as set; the value itself is not interpreted.
			Dim regValue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "ShowCase", ""))
			Return regValue.Length > 0
		End Get
	End Property


	Public ReadOnly Property IsRepoModeAllowed
		Get
			Try
				' A missing value, or text that CBool cannot convert, ends up as False through the
				' empty check or the Catch.
				Dim regValue As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\General", "AllowRepositoryMode", ""))
				If regValue = "" Then
					IsRepoModeAllowed = False
				Else
					IsRepoModeAllowed = CBool(regValue)
				End If
			Catch ex As Exception
				IsRepoModeAllowed = False
			End Try
		End Get
	End Property
	''' <param name="UserID">user profile</param>
	''' <param name="Password">password for profile</param>
	''' <param name="SystemName">AS400 name to connect to</param>
	''' <param name="DatabaseName">name of database</param>
	Public Function Add(ByRef SystemName As String,
		  Optional ByRef UserID As String = "",
		  Optional ByRef Password As String = "",
		  Optional ByVal DatabaseName As String = "*SEQUEL") As SEQUELconnection

		' SystemName is ByRef, so the caller's variable also receives the trimmed, uppercased name
		' used as the lookup key.
		SystemName = Trim(Ucase400(SystemName))
		' return an existing connection to this system
		For Each obj As SEQUELconnection In mCol
			' A match returns the stored connection as is, so the UserID, Password and
			' DatabaseName given in this call are ignored for a system that is already connected.
			If obj.SystemName = SystemName Then
				Return obj
			End If
		Next obj

		DebugPrint(String.Format("Creating SEQUELconnection to {0}", SystemName))
		' create a new connection object
		Dim objNewMember As New SEQUELconnection
		With objNewMember
			.userIDa = UserID
			.Password = Password
			.SystemName = SystemName
			' The connection is made before it is stored, so the collection receives it only after
			' DBConnect returns.
			.DBConnect(DatabaseName, Nothing, False)
		End With

		DebugPrint(String.Format("SEQUELconnections add {0}", SystemName))
		' Stored under the converted system name, the same conversion Item and Remove apply to
		' their key.
		mCol.Add(objNewMember, CStr(validKey(SystemName)))

		' return the object created
		Return objNewMember

	End Function

	Public Property SwsServer As cSwsServer
		Get
			' Created on first read, so callers always get an object unless one sets the property
			' to Nothing and then reads it in the same step.
			If mvarSwsServer Is Nothing Then
				mvarSwsServer = New cSwsServer
			End If
			Return mvarSwsServer
		End Get
		Set(ByVal value As cSwsServer)
			mvarSwsServer = value
		End Set
	End Property

	Public ReadOnly Property AllowExcelInDashboard As Boolean
		Get
			Try
				' Repository mode always reports False without consulting the registry; otherwise
				' the registry value is converted and any failure gives False.
				If Mode = enum_mode.repository Then
					Return False
				End If
				mvarAllowExcelInDashboard = CBool(GetCurrentUserRegValue("General", "AllowExcelInDashboard", True))
			Catch ex As Exception
				mvarAllowExcelInDashboard = False
			End Try
			Return mvarAllowExcelInDashboard
		End Get
	End Property

	Public ReadOnly Property CommaSeparator() As Boolean
		Get
			CommaSeparator = mvarCommaSeparator
		End Get
	End Property

	Public Property Mode() As enum_mode
		Get
			' Only a host value is re-checked against the registry; once repository is found it
			' stays until the setter changes it. Setting host therefore lets the next read switch
			' back to repository if the registry still says so.
			If mvarMode = enum_mode.host Then
				If GetRepoMode() Then
					mvarMode = enum_mode.repository
				Else
					mvarMode = enum_mode.host
				End If
			End If
			Return mvarMode
		End Get
		Set(ByVal vNewValue As enum_mode)
			mvarMode = vNewValue
		End Set
	End Property

	Private Function GetRepoMode() As Boolean
		Dim rc As Boolean
		Dim sTemp As String = ""
		Try
			' If the subkey is missing, key is Nothing and GetValue throws; the Catch logs it and
			' the function returns the default False.
			Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
				sTemp = CStr(key.GetValue("RepositoryMode"))
			End Using
			If sTemp IsNot Nothing Then
				rc = CBool(sTemp)
				Return rc
			End If
		Catch ex As Exception
			DebugPrint("modRegistry_GetRepoMode failed: " & ex.Message.ToString)
		End Try
		Return rc
	End Function

	Public ReadOnly Property ConfiguredSystems() As String()
		Get
			' An upper bound of 0 is the unfilled marker set by the constructor, so the host
			' system list is read only when the array has not yet been filled with more than one
			' entry.
			If UBound(mvarConfiguredSystems) = 0 Then
				Dim hList, nbrSystems, sysLen As Int32
				rc = cwbCO_CreateSysListHandle(hList, mvarErrorHandle)
				rc = cwbCO_GetSysListSize(hList, nbrSystems)
				' Sized from the reported count; each slot is filled in order by the loop below.
				ReDim mvarConfiguredSystems(0 To nbrSystems - 1)
				Dim sysName() As Byte = New Byte(0 To 50) {}
				Dim bufferSize As Int32 = 50
				For i As Short = 0 To nbrSystems - 1
					Do
						' The inner Do retries the same slot: a return of 111 grows the buffer to
						' the length the call reported and asks again, 0 stores the name, and 6001
						' ends the whole For early.
						rc = cwbCO_GetNextSysName(hList, sysName(0), bufferSize, sysLen)
						Select Case rc
							Case 0
								' sometime the name returned from AS400 includes a null at the end.  remove the null
								If sysName(sysLen - 1) = 0 Then
									sysLen = sysLen - 1
								End If
								mvarConfiguredSystems(i) = System.Text.Encoding.ASCII.GetString(sysName, 0, sysLen).ToUpper
							Case 6001
								Exit For
							Case 111
								ReDim sysName(0 To sysLen)
								bufferSize = sysLen
						End Select
					Loop While rc = 111
				Next

				' The list handle is released after the loop, including when 6001 ends it early.
				rc = cwbCO_DeleteSysListHandle(hList)
			End If
			Return mvarConfiguredSystems
		End Get
	End Property

	Public Property MousePointer() As Int32
		Get
			Return mvarMousePointer
		End Get
		Set(ByVal vNewValue As Int32)
			mvarMousePointer = vNewValue
		End Set
	End Property

	Public ReadOnly Property count() As Int32
		Get
			count = mCol.Count()
		End Get
	End Property

	Public Property DebugLogging() As Boolean
		Get
			Return gbDebugLogging
		End Get
		Set(ByVal value As Boolean)
			' One setting drives both flags, so the connection layer and the provider layer log
			' together.
			gbDebugLogging = value
			gbDebugLoggingADOprovider = value
		End Set
	End Property

	Public ReadOnly Property DefaultSystem() As String
		Get
			Dim sysName As String = ""
			Dim sysNameLen As Int32
			Dim regValue As String = ""
			' The lookup runs only while the cache is empty; a registry value takes priority over
			' the host API default.
			If String.IsNullOrEmpty(mvarDefaultSystem) Then
				sysName = Space(50)
				sysNameLen = 50

				regValue = GetCurrentUserRegValue("General", "DefaultSystem", True)
				If regValue.Length > 0 Then
					mvarDefaultSystem = regValue
				End If
				' if default system is not set yet, get it from client access
				If mvarDefaultSystem.Length = 0 Then

					rc = cwbCO_GetDefaultSysName(sysName, 50, sysNameLen, mvarErrorHandle)
					If rc = 0 Then
						If Not sysNameLen > 0 Then
							' When the API reports no length, the position of the first null is
							' used, so Left with length minus 1 drops the null. For "ABC" followed
							' by a null, InStr gives 4 and Left takes 3 characters.
							sysNameLen = InStr(sysName, ControlChars.NullChar)
						End If
						mvarDefaultSystem = Left$(sysName, sysNameLen - 1)
						DebugPrint(String.Format("SEQUELconnections_DefaultSystem: CA API = [{0}]", mvarDefaultSystem))
					Else
						DebugPrint("SEQUELconnections_DefaultSystem: Unable to get a default system name.")
						' Raises an error with the API return code, leaving the cache empty so the
						' next read tries again.
						Err.Raise(rc, , "Unable to get a default system name.")
					End If
				End If

			End If
			' The trimmed value is written back, so later reads return it without trimming again.
			mvarDefaultSystem = Trim(mvarDefaultSystem)
			DefaultSystem = mvarDefaultSystem
		End Get
	End Property

	Public ReadOnly Property DigitGroupingSymbol() As String
		Get
			DigitGroupingSymbol = mvarDigitGroupingSymbol.Value
		End Get
	End Property

	Public ReadOnly Property PCcurrencySymbol() As String
		Get
			PCcurrencySymbol = mvarPCcurrencySymbol
		End Get
	End Property

	Public ReadOnly Property PCDateFormat() As String
		Get
			PCDateFormat = mvarPCDateFormat
		End Get
	End Property

	Public ReadOnly Property PCDateSep() As String
		Get
			PCDateSep = mvarPCDateSep
		End Get
	End Property

	Public ReadOnly Property errorHandle() As Int32
		Get
			errorHandle = mvarErrorHandle
		End Get
	End Property

	Public ReadOnly Property errorText() As String
		Get
			Dim sysMsg As String = ""
			' A stored command error message takes precedence over the handle's text.
			If Len(sCmdErrMsg) > 0 Then
				errorText = sCmdErrMsg
			Else
				Dim bufferSize, MsgTextLen As Int32
				Try
					sysMsg = New String(" "c, 255)
					Do
						bufferSize = Len(sysMsg)
						' Starts with a 255-character buffer; on 111 the buffer is rebuilt at the
						' reported length and the call repeats, on 0 the text is cut to the
						' reported length, and on 6003 the result is Nothing.
						rc = cwbSV_GetErrTextA(mvarErrorHandle, sysMsg, bufferSize, MsgTextLen)
						Select Case rc
							Case 6003
								errorText = Nothing
								Exit Do
							Case 0
								errorText = Left(sysMsg, MsgTextLen)
								Exit Do
							Case 111
								sysMsg = New String(" "c, MsgTextLen)
							Case Else
								' Any other return code shows a message box and leaves the result
								' Nothing.
								safeMsgBox(String.Format("cwbSV_GetErrText failed{0}Return code is: {1}", vbCr, rc), MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
								Exit Do
						End Select
					Loop
				Catch ex As Exception
					DebugPrint(String.Format("SEQUELconnections_errorText error: {0}", ex))
					errorText = Nothing
				End Try
			End If
		End Get
	End Property

	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As SEQUELconnection
		Get
			' Uses the same key conversion as Add, so a system name given here must match the
			' stored entry after that conversion.
			Item = mCol.Item(validKey(vntIndexKey))
		End Get
	End Property

	Friend ReadOnly Property LeadingZero() As Boolean
		Get
			LeadingZero = mvarLeadingZero
		End Get
	End Property


	Public Property msgLevelVal() As Int16
		Get
			msgLevelVal = msgLevel
		End Get
		Set(ByVal vNewValue As Int16)
			msgLevel = vNewValue
		End Set
	End Property

	Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		' Enumerates the stored connection objects in the order they were added.
		GetEnumerator = mCol.GetEnumerator
	End Function

	Public WriteOnly Property TaskVisible() As Boolean
		Set(ByVal value As Boolean)
			appTaskVisible = value
		End Set
	End Property

	Public ReadOnly Property Tooltip() As ToolTip
		Get
			If mvarTooltips Is Nothing Then
				mvarTooltips = New ToolTip
			End If
			Tooltip = mvarTooltips
		End Get
	End Property

	Public ReadOnly Property Progress() As Object
		Get
			' The creation attempt runs once per instance; if it fails, later reads return Nothing
			' without trying again.
			Static bProgressChecked As Boolean
			If Not bProgressChecked Then
				If mvarProgress Is Nothing Then
					Try
						mvarProgress = CreateObject("SEQUEL_Progress.Progress")
						' Gives the progress object this process id, since it is created as a
						' separate COM object.
						mvarProgress.hostPID = Diagnostics.Process.GetCurrentProcess.Id
					Catch ex As Exception
						DebugPrint(String.Format("SEQUELconnections_Progress error: {0}", ex))
					End Try
				End If
				bProgressChecked = True
			End If
			Return mvarProgress
		End Get
	End Property

	Public Sub GetError(ByRef sMsg As String, ByRef rc As Int16)
		sMsg = String.Format("Client Access function error.{0}", vbCrLf)
		' Int16 used as a condition: any nonzero code adds the return code line before the error
		' text.
		If rc Then
			sMsg = sMsg & String.Format("Return code is: {0}{1}", rc, vbCrLf)
		End If
		sMsg = sMsg & errorText
	End Sub

	Public Sub getRegionalSettings()
		Const SCURRENCY As Int32 = 20
		Dim sLanguage As String = ""

		' since we're using GetLocalInfo API, we need to trap for errors (shouldn't happen)
		On Error Resume Next

		Dim rcLang As Int16
		Dim valRet As String = ""

		mvarLeadingZero = 0
		mvarCommaSeparator = 0

		' Formats 0.1 with the PC's settings: "0.1" or "0,1" has length 3, which sets LeadingZero
		' and cuts it to ".1" or ",1"; a leading comma then sets CommaSeparator.
		valRet = VB6.Format(0.1, "")
		If Len(valRet) > 2 Then
			mvarLeadingZero = True
			valRet = Mid(valRet, 2)
		End If
		If Left(valRet, 1) = "," Then
			mvarCommaSeparator = True
		End If

		' first code digit grouping symbol
		' Check for 1000 or 1,000 or 1.000 etc.
		valRet = VB6.Format(1000, "#,###")
		' For "1,000" the second character is ",", and for "1.000" it is "."; this becomes the
		' digit grouping symbol.
		mvarDigitGroupingSymbol.Value = Mid(valRet, 2, 1)

		' currency
		sLanguage = "     "
		rcLang = GetLocaleInfo(GetUserDefaultLCID(), SCURRENCY, sLanguage, 5)
		If rcLang > 0 Then
			' GetLocaleInfo returns a count that includes the terminating null, so one is
			' subtracted; for a one-character symbol it returns 2 and one character is kept.
			sLanguage = Left(sLanguage, rcLang - 1)
		Else
			sLanguage = "$"
		End If
		mvarPCcurrencySymbol = sLanguage

		' date format
		Const iDateFormat As Int32 = 33
		valRet = "  "
		rcLang = GetLocaleInfo(GetUserDefaultLCID(), iDateFormat, valRet, 2)
		' Maps the first character of the locale's date order to a host date format and a default
		' separator; any other value leaves both unchanged.
		Select Case Left(valRet, 1)
			Case "0"
				mvarPCDateFormat = "*MDY"
				mvarPCDateSep = "/"
			Case "1"
				mvarPCDateFormat = "*DMY"
				mvarPCDateSep = "."
			Case "2"
				mvarPCDateFormat = "*YMD"
				mvarPCDateSep = "-"
		End Select

		' date separator
		Const iDateSeparator As Int32 = 29
		valRet = Space(4)
		rcLang = GetLocaleInfo(GetUserDefaultLCID(), iDateSeparator, valRet, 4)
		' Replaces the default separator only with one of the four characters host formats accept
		' here.
		If InStr("/,.-", Left(valRet, 1)) Then
			mvarPCDateSep = Left(valRet, 1)
		End If

	End Sub

	Friend Sub RaiseNotify(ByVal sMsg As String)
		Try
			' Exceptions from event handlers are swallowed so a failing listener cannot break the
			' caller.
			RaiseEvent_(NotifyEvent, sMsg)
		Catch ex As Exception

		End Try
	End Sub

	Public Sub Remove(ByRef vntIndexKey As Object)
		Dim obj As SEQUELconnection
		obj = mCol.Item(validKey(vntIndexKey))
		' The connection is shut down before its collection entry is removed, so it is not left
		' open after it leaves the collection.
		obj.Terminate()
		obj = Nothing
		mCol.Remove(validKey(vntIndexKey))
	End Sub

	Public Sub Terminate()
		If mCol IsNot Nothing Then
			' Removes by position from the end, because removing an earlier position would shift
			' the later ones.
			For i As Short = mCol.Count To 1 Step -1
				Me.Remove(i)
			Next
		End If
		If mvarProgress IsNot Nothing Then
			Runtime.InteropServices.Marshal.ReleaseComObject(mvarProgress)
		End If
		' Clears the shared reference the constructor set, as well as the collection.
		Connections = Nothing
		mCol = Nothing
	End Sub

	Private Sub Class_Initialize_Renamed()
		Dim sMsg As String = ""

		' Only the newest instance is kept in the shared Connections variable; an earlier instance
		' is replaced, not terminated.
		If Connections IsNot Nothing Then
			Connections = Nothing
		End If

		Connections = Me

		' create the collection object
		mCol = New Collection

		ObjectLoaded("SEQUELconnections", ObjPtr(Me), True)
		rc = cwbSV_CreateErrHandle(mvarErrorHandle)
		' A nonzero code means the error handle was not created; the user is told, but
		' construction still goes on.
		If rc Then
			sMsg = String.Format("Unable to start ViewPoint.{0}Client access API cwbSV_CreateErrHandle failed.", vbCrLf)
			sMsg = sMsg & String.Format("{0}{1}{0}Return code = {2}", vbCrLf, errorText, rc)
			safeMsgBox(sMsg, MsgBoxStyle.MsgBoxSetForeground, "Startup", Nothing, Nothing, Enum_msgType.ErrorMsg)
		End If

		' Sets the unfilled marker that the ConfiguredSystems getter checks.
		ReDim mvarConfiguredSystems(0 To 0)

		Call getRegionalSettings()
		' Any value other than "Client" makes SQL parse on the server.
		If getParseLocation() = "Client" Then
			ParseLocal = True
			DebugPrint("Parse SQL on Client")
		Else
			DebugPrint("Parse SQL on Server set in registry ParseLocation=SERVER")
			ParseLocal = False
		End If

	End Sub

	Private Sub Class_Terminate_Renamed()
		ObjectLoaded("SEQUELconnections", ObjPtr(Me), False)
		mCol = Nothing
		mvarTooltips = Nothing
		mvarProgress = Nothing
	End Sub

	''' <summary>
	''' create a temp file
	''' </summary>
	''' <param name="sPrefix">use 'DBF' to generate a .DBF file</param>
	''' <returns>full path to the created file</returns>
	Public Function CreateTempFile(ByVal sPrefix As String) As String
		Const MAX_PATH As Int32 = 512
		Dim tempPath As New VB6.FixedLengthString(MAX_PATH)
		Dim bufTempFileName As New VB6.FixedLengthString(MAX_PATH + 64)
		Dim retLen As Int32
		Dim sTempFileName As String = ""
		Dim vpPath, tempFileName As String
		vpPath = ""
		tempFileName = ""

		' Any failure below is skipped, and the function result is then left unset.
		On Error Resume Next
		retLen = GetTempPath(MAX_PATH, tempPath.Value)

		' A return of 0 is a failure, and one at or above MAX_PATH means the buffer was too small,
		' so both skip creating the file.
		If retLen > 0 And retLen < MAX_PATH Then
			' this will create our temp file in "temporary path"\ViewPoint
			vpPath = Left(tempPath.Value, retLen) & "ViewPoint\"
			' make sure this folder exists
			Dim di = System.IO.Directory.CreateDirectory(vpPath)

			DebugPrint("SEQUELconnections_CreateTempFile: Creating Temp File with: *." & sPrefix & "  Path Location: " & vpPath)
			retLen = GetTempFileName(vpPath, sPrefix, 0, bufTempFileName.Value)

			If retLen Then
				' The fixed-length buffer is padded, so the name is cut at its first null.
				CreateTempFile = Left(bufTempFileName.Value, InStr(bufTempFileName.Value, ControlChars.NullChar) - 1)

				Select Case sPrefix
					Case "DBF", "RPT"
						' Replaces the last three characters, the extension that GetTempFileName
						' adds, with the prefix. For example, "...\ViewPoint\DBF1A.TMP" becomes
						' "...\ViewPoint\DBF1A.DBF".
						Dim newTempFile As String = Left(CreateTempFile, Len(CreateTempFile) - 3) & sPrefix
						Rename(CreateTempFile, newTempFile)
						CreateTempFile = newTempFile
						DebugPrint("SEQUELconnections_CreateTempFile: File Created: " & CreateTempFile)
					Case Else
						DebugPrint("SEQUELconnections_CreateTempFile: File Created: " & CreateTempFile)
				End Select
			Else
				DebugPrint("SEQUELconnections_CreateTempFile: ERROR creating Temp File in locatoin: " & vpPath)
			End If
		End If
	End Function

	Public Property COMFormHwnd() As Int32
		Get
			' A stored handle is dropped, along with its wrapper, once the window no longer
			' exists, so callers never get a handle to a destroyed window.
			If mvarCOMFormHwnd Then
				If IsWindow(mvarCOMFormHwnd) = 0 Then
					mvarCOMFormHwnd = 0
					mvarCOMFormWindow = Nothing
				End If
			End If
			Return mvarCOMFormHwnd
		End Get
		Set(ByVal vNewValue As Int32)
			mvarCOMFormHwnd = vNewValue
			If mvarCOMFormHwnd = 0 Then
				mvarCOMFormWindow = Nothing
			Else
				' Wraps the raw handle so it can be passed where an IWin32Window owner is
				' expected.
				mvarCOMFormWindow = New WindowWrapper(CType(mvarCOMFormHwnd, IntPtr))
			End If
		End Set
	End Property

	Public ReadOnly Property COMFormWindow() As IWin32Window
		Get
			' Goes through the COMFormHwnd getter, so a closed window is detected and cleared
			' before the wrapper is returned.
			If COMFormHwnd Then
				Return mvarCOMFormWindow
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property CrystalReportsXIdesignerInstalled() As Boolean
		Get
			' Static locals belong to this instance, so the registry is read once and later reads
			' return the cached flag.
			Static bXIdesignerInstalled As Boolean = False
			Static bRegChecked As Boolean = False
			Try
				If Not bRegChecked Then
					Dim regKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Classes\CrystalDesignRunTime.Application\CurVer"
					DebugPrint("***** Checking for Crystal XI designer at registry key " & regKey)
					Dim regValue As String = ""
					regValue = CStr(Microsoft.Win32.Registry.GetValue(regKey, "", ""))
					bRegChecked = True
					If regValue IsNot Nothing Then
						DebugPrint("***** regVal = " & regValue)
						' Only a value of at least 35 characters is parsed; the text from position
						' 34 on must convert to a number of 11 or more. Conversion errors fall to
						' the Catch and leave the flag False.
						If Len(regValue) >= 35 Then
							If CDbl(Mid(regValue, 34)) >= 11 Then
								DebugPrint("***** Crystal Reports XI installed = " & bXIdesignerInstalled.ToString())
								bXIdesignerInstalled = True
							End If
						End If
					Else
						DebugPrint("***** regVal is Nothing")
					End If
				End If
			Catch ex As Exception
				DebugPrint("***** Error in CrystalReportsXIdesignerInstalled")
				DebugPrint(ex.Message)
			End Try
			DebugPrint("Crystal Reports XI designer installed = " & bXIdesignerInstalled.ToString())
			Return bXIdesignerInstalled
		End Get
	End Property
	Public ReadOnly Property CrystalReports2011Installed() As Boolean
		Get
			Static bCR2011Installed As Boolean = False
			Static bRegChecked As Boolean = False
			Try
				If Not bRegChecked Then
					Dim regKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\SAP BusinessObjects\Suite XI 4.0\Installer\Aurora"
					Dim regValue As String = ""

					regValue = CStr(Microsoft.Win32.Registry.GetValue(regKey, "path", ""))
					DebugPrint("***** regVal = " & regValue)
					bRegChecked = True
					' Any non-empty path value counts as installed.
					If regValue IsNot Nothing Then
						If regValue.Length > 0 Then
							bCR2011Installed = True
						Else
							bCR2011Installed = False
						End If
					End If
				End If
			Catch ex As Exception
				DebugPrint("Error in CrystalReports2011Installed")
				DebugPrint(ex.Message)
			End Try
			DebugPrint("Crystal Reports 2011 installed = " & bCR2011Installed.ToString())
			Return bCR2011Installed
		End Get
	End Property

	Public ReadOnly Property CrystalReportOptionInstalled() As Boolean
		Get
			' Always True under a debugger, before the cached registry check.
			If Debugger.IsAttached Then Return True
			Static bCRO As Boolean = False
			Static bRegChecked As Boolean = False
			Try
				If Not bRegChecked Then
					Dim regValue As String = ""
					regValue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "CRO", ""))
					bRegChecked = True
					If regValue IsNot Nothing Then
						' The comparison ignores case, so "yes" and "YES" both count.
						If String.Compare(regValue, "Yes", True) = 0 Then
							bCRO = True
						End If
					End If
					DebugPrint("Crystal Reports Option installed = " & bCRO.ToString())
				End If
			Catch ex As Exception
				DebugPrint("Error in CrystalReportOptionInstalled")
				DebugPrint(ex.Message)
			End Try
			Return bCRO
		End Get
	End Property
	Public ReadOnly Property AdministratorInstalled() As Boolean
		Get
			Static bADM As Boolean = False
			Static bRegChecked As Boolean = False
			Try
				If Not bRegChecked Then
					Dim regValue As String = ""
					regValue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "ADM", ""))
					bRegChecked = True
					If regValue IsNot Nothing Then
						' Same once-per-instance, case-insensitive "Yes" check as the properties
						' above.
						If String.Compare(regValue, "Yes", True) = 0 Then
							bADM = True
						End If
					End If
					DebugPrint("Administrator installed = " & bADM.ToString())
				End If
			Catch ex As Exception
				DebugPrint("Error in AdministratorInstalled")
				DebugPrint(ex.Message)
			End Try
			Return bADM
		End Get
	End Property
	Public ReadOnly Property ExcelPlugInInstalled() As Boolean
		Get
			Static bExcelPlugIn As Boolean = False
			Static bRegChecked As Boolean = False
			Try
				If Not bRegChecked Then
					Dim regValue As String = ""
					regValue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "Excel", ""))
					bRegChecked = True
					If regValue IsNot Nothing Then
						' Same once-per-instance, case-insensitive "Yes" check as the properties
						' above.
						If String.Compare(regValue, "Yes", True) = 0 Then
							bExcelPlugIn = True
						End If
					End If
					DebugPrint("Excel Plug In installed = " & bExcelPlugIn.ToString())
				End If
			Catch ex As Exception
				DebugPrint("Error in ExcelPlugInInstalled")
				DebugPrint(ex.Message)
			End Try
			Return bExcelPlugIn
		End Get
	End Property


	Public Function CreateGALRINOR(ByRef Path As String,
			  ByRef System_Renamed As String,
			  ByRef library As String,
			  ByRef View As String,
			  ByRef objType As String,
			  ByRef ext As String,
			  Optional ByRef ShortcutName As String = Nothing) As Boolean

		' Any failure jumps to the label below and the function returns False.
		On Error GoTo CreateShortcut_Err

		' calculate the extension here
		ext = GetShortcutExtension(objType)

		' add slash as appropriate
		If Right(Path, 1) <> "\" Then
			' Path and ext are ByRef, so the caller also receives the trailing backslash and the
			' computed extension.
			Path = Path & "\"
		End If

		' add view info and extension or the shortcut name
		Dim newGalrinorFile As String
		' With no shortcut name, the file is named after the view plus the type's extension; a
		' given shortcut name is used as is, with no extension added.
		If ShortcutName = Nothing Then
			newGalrinorFile = String.Format("{0}{1}{2}", Path, View, ext)
		Else
			newGalrinorFile = String.Format("{0}{1}", Path, ShortcutName)
		End If

		' delete the file if it exists
		System.IO.File.Delete(newGalrinorFile)

		' write data
		Dim outStr As String
		Dim rc As Int16
		' Writes INI-style sections into the file; the value is system/library/view joined with
		' slashes.
		rc = WritePrivateProfileString("Data", "View", System_Renamed & "/" & library & "/" & View, newGalrinorFile)
		rc = WritePrivateProfileString("Data", "Hidden", "N", newGalrinorFile)

		' Maps the current message level to the QuietMode flag; levels not listed write "Y".
		Select Case msgLevel
			Case eMsgLevel.none
				outStr = "N"
			Case eMsgLevel.Diagnostic
				outStr = "1"
			Case eMsgLevel.filesOnly
				outStr = "2"
			Case Else
				outStr = "Y"
		End Select

		rc = WritePrivateProfileString("Function", "QuietMode", outStr, newGalrinorFile)
		' Passing null for section, key and value makes the Win32 profile API flush its cached
		' writes for this file to disk.
		rc = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, newGalrinorFile)

		Return True

CreateShortcut_Err:
		DebugPrint(String.Format("modViewPoint_CreateGALRINOR error: {0} {1}", Err.Number, Err.Description))
		Return False
	End Function

	Private Function GetShortcutExtension(ByVal objType As String) As String

		' Unknown types fall back to ".galrinor"; several types share an extension.
		Select Case objType
			Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP", "SQLTBLV"
				Return ".vptview"
			Case "SQLRPT"
				Return ".vptreport"
			Case "SQLDASH"
				Return ".vptdash"
			Case "SQLSCRIPT", "SQLSCRIPTP"
				Return ".vptscript"
			Case "SQLSCRV", "SQLSCRVP"
				Return ".vptscript"
			Case "SQLAPP"
				Return ".vptview"
			Case "SQLRPTC"
				Return ".vptreport"
			Case "SQLTBLC"
				Return ".vptview"
			Case Else
				Return ".galrinor"
		End Select
	End Function

	Public Function getObjectTypeFromExtension(ByVal objExtension As String) As String
		' Matching ignores case, and an empty extension gets its own result.
		Select Case objExtension.ToLower
			Case ".galrinor" : Return "Unknown"
			Case ".vptview" : Return "View"
			Case ".vptscript" : Return "Script"
			Case ".vptscriptv" : Return "Script View"
			Case ".vptdash" : Return "Dashboard"
			Case ".vptchart" : Return "Chart"
			Case ".vptreport" : Return "Client Report"
			Case ".vptreporth" : Return "Host Report"
			Case ".vpttableh" : Return "Host Table"
			Case ".vpttablec" : Return "Client Table"
			Case ".vptapp" : Return "Application"
			Case ".xls" : Return "Excel Output file"
			Case ".xlsx" : Return "Excel Output file"
			Case ".txt" : Return "Text Output file"
			Case ".job" : Return "Job"
			Case ".swssecurity" : Return "Security Migration File"
			Case "" : Return "Unknown Type"
			Case Else
				' Unlisted extensions drop their first character, assumed to be the dot, and are
				' uppercased: ".csv" gives "CSV Output file".
				Return objExtension.Substring(1).ToUpper() + " Output file"
		End Select

	End Function

	Public Function CreateGalrinor(ByVal systemName As String, ByVal newHostFile As String, ByVal hostLib As String, ByRef GalrinorFilePath As String) As String

		' Returns an empty string only when both the host file and the path are empty.
		If newHostFile.Length = 0 And
			GalrinorFilePath.Length = 0 Then
			Return String.Empty
		End If

		Dim rc As Int16
		' The profile is written to a fresh temp file, and that path is returned. GalrinorFilePath is
		' only normalised and handed back to the caller, for example "/home/x" becomes "/home/x/".
		Dim tempFileName As String = IO.Path.GetTempFileName()

		If GalrinorFilePath.Length > 0 Then
			If GalrinorFilePath.Contains("/") Then
				If Not GalrinorFilePath.EndsWith("/") Then GalrinorFilePath &= "/"
			Else
				If Not GalrinorFilePath.EndsWith("\") Then GalrinorFilePath &= "\"
			End If
		End If
		DebugPrint("Creating .galrinor file: " & GalrinorFilePath)

		Try
			' Writes the same kind of profile as CreateGALRINOR but with fixed Option, QuietMode
			' and Logging values, then flushes it with the all-null call.
			rc = WritePrivateProfileString("Data", "View", systemName & "/" & hostLib & "/" & newHostFile, tempFileName)
			rc = WritePrivateProfileString("Function", "Option", "VIEW", tempFileName)
			rc = WritePrivateProfileString("Function", "QuietMode", "N", tempFileName)
			rc = WritePrivateProfileString("Function", "Logging", "N", tempFileName)
			rc = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, tempFileName)
			Return tempFileName

		Catch ex As Exception
			DebugPrint("SEQUELconnections: Error in CreateGALRINOR; " & ex.Message)
			Return String.Empty
		End Try

	End Function
	''' <summary>
	''' validates the IFS path and creates any missing folders
	''' </summary>
	''' <param name="sConnect">the connection to the system whose IFS holds the path</param>
	''' <param name="newGalrinorFile"></param>
	Private Sub ValidateGalrinorPath(ByRef sConnect As SEQUELconnection, newGalrinorFile As String)
		Dim vptpath As String = ""
		Dim isUnixPath As Boolean = False
		Try
			' A forward slash anywhere means an IFS path on the host; otherwise the folder is
			' created locally.
			If newGalrinorFile.Contains("/") Then isUnixPath = True
			If isUnixPath Then
				vptpath = newGalrinorFile.Substring(0, InStrRev(newGalrinorFile, "/"))
				Dim testPath = "/"
				' folders(0) is empty for a leading "/", and the last element is the file name, so
				' only the folders are walked. For example "/a/b/f.galrinor" tries "/a/" and then
				' "/a/b/".
				Dim folders() As String = Split(newGalrinorFile, "/")
				For i As Int32 = 1 To folders.Length - 2
					testPath &= folders(i) & "/"
					' Single quotes are doubled so the path is valid inside the quoted command
					' parameter; a 0 return is treated as a new folder, and only then is ownership
					' given to the connection's user.
					If sConnect.RunAS400Command("CRTDIR DIR('" & testPath.Replace("'", "''") & "')", False) = 0 Then
						DebugPrint("New IFS folder created: " & testPath)
						sConnect.RunAS400Command("CHGOWN OBJ('" & testPath.Replace("'", "''") & "') NEWOWN(" & sConnect.UserID & ") RVKOLDAUT(*YES)", False)
					End If
				Next
			Else
				vptpath = newGalrinorFile.Substring(0, InStrRev(newGalrinorFile, "\"))
				' CreateDirectory also creates any missing parent folders and does nothing for
				' folders that already exist.
				Dim di = System.IO.Directory.CreateDirectory(vptpath)
			End If

		Catch ex As Exception
			DebugPrint("SEQUELconnections: Error in ValidateGalrinorPath. " & ex.Message)
			Exit Sub
		End Try
	End Sub


	Public Function Ucase400(val As String) As String
		Return modCommon.Ucase400(val)
	End Function

	Public ReadOnly Property Version() As String
		Get
			If mvarVersion.Length = 0 Then
				Dim myMajorVersion As String = CStr(My.Application.Info.Version.Major)
				' Joins major, build and the revision padded to three digits, using the current
				' culture's decimal separator. For version 10.x.2.5 with "." this gives
				' "10.2.005".
				mvarVersion = String.Format("{0}{3}{1}{3}{2}", myMajorVersion, My.Application.Info.Version.Build, Format(My.Application.Info.Version.Revision, "00#"), Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator)
			End If
			Return mvarVersion
		End Get
	End Property

	Public ReadOnly Property FileLocation() As String
		Get
			Return My.Application.Info.DirectoryPath
		End Get
	End Property

	''' <summary>
	''' makes file/field SQL clauses host qualified
	''' </summary>
	''' <param name="sql">SQL to fix</param>
	''' <param name="fileList">| delimited list of known files in FROM clause</param>
	''' <param name="FileFieldQualification">true to qualify as file.field, false for field.file</param>
	''' <returns>The fixed SQL</returns>
	Public Function FixQualifiers(sql As String, fileList As String, FileFieldQualification As Boolean) As String
		' Nothing or empty SQL returns an empty string, not Nothing.
		If sql Is Nothing Then Return ""
		If sql.Length = 0 Then Return ""

		Dim workingSql As String = ""
		workingSql = sql

		Dim fixupRgx As Regex
		Dim lstFiles As String()
		lstFiles = Split(fileList, "|")
		' The listed files as a pattern alternation, each matched as written.
		Dim escapedFiles As String = String.Join("|", Array.ConvertAll(Of String, String)(lstFiles, AddressOf Regex.Escape))

		Dim fieldFilter As String = "[A-Z\$\@#][A-Z0-9\$\@#\._]*"
		' The lookbehind and lookahead keep a match from starting or ending inside a longer
		' identifier, so "XORDERS.QTY" does not match the file ORDERS.
		Dim fixupPattern As String = "(?<![A-Z0-9\$\@#_])(?<fld1>{0})\.(?<fld2>{1})(?![A-Z0-9\$\@#_])"

		If FileFieldQualification Then
			'had field.file, looking to replace with file.field
			' "fld2" is valid file, "fld1" a subsequent field, to be swapped *for* the file
			fixupPattern = String.Format(fixupPattern, fieldFilter, escapedFiles)
			' Here the file is on the right: with files "ORDERS|CUST", "QTY.ORDERS" becomes
			' "ORDERS.QTY". The match is skipped when the left name is itself a listed file, since
			' that is a file.file pair.
			fixupRgx = New Regex(fixupPattern, RegexOptions.IgnoreCase)
			Dim m As Match = fixupRgx.Match(sql)
			Do While m.Success
				Dim isValidFile As Boolean = True
				For Each f In lstFiles
					If StrComp(f, m.Groups(1).Value, CompareMethod.Text) = 0 Then
						isValidFile = False
						Exit For
					End If
				Next
				If isValidFile Then
					' Matches come from the original sql, but the replacement uses String.Replace
					' on the working copy, so every occurrence of that text is swapped at once.
					workingSql = workingSql.Replace(m.Groups(0).Value, m.Groups(2).Value & "." & m.Groups(1).Value)
				End If
				m = m.NextMatch()
			Loop
		Else
			' "fld1" is valid file, "fld2" is field, to be swapped *for* the file
			fixupPattern = String.Format(fixupPattern, escapedFiles, fieldFilter)
			fixupRgx = New Regex(fixupPattern, RegexOptions.IgnoreCase)
			Dim m As Match = fixupRgx.Match(sql)
			Do While m.Success
				Dim isValidFile As Boolean = True
				For Each f In lstFiles
					If StrComp(f, m.Groups(2).Value, CompareMethod.Text) = 0 Then
						isValidFile = False
						Exit For
					End If
				Next
				If isValidFile Then
					workingSql = workingSql.Replace(m.Groups(0).Value, m.Groups(2).Value & "." & m.Groups(1).Value)
				End If
				m = m.NextMatch()
			Loop
		End If
		Return workingSql
	End Function
	''' <summary>
	''' Builds the same right-left swap from the named groups: for fld1 "ORDERS" and fld2 "QTY" it
	''' returns "QTY.ORDERS".
	''' </summary>
	Private Function UpdateQualifier(m As Match) As String
		' fld1 is to become the right qualifier, fld2 will be new left qualifier
		Dim fld1 As String = m.Groups("fld1").Value
		Dim fld2 As String = m.Groups("fld2").Value
		Return fld2 & "." & fld1
	End Function

	Public WriteOnly Property CommandLine As String

		Set(value As String)
			' Stores the value in the shared command line variable for other parts of the program
			' to read.
			appCommandLine = value
		End Set
	End Property

	Public Sub DebugPrint(ByRef debugMsg As String, Optional bShow As Boolean = True)
		' Forwards to the shared logger, so this class and its callers write to one log.
		VPConnector.DebugPrint(debugMsg, bShow)
	End Sub
End Class
