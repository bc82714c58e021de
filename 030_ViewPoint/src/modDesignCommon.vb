' Shared helpers and module-wide state for the ViewPoint design tools: padded string slicing,
' trimming saved grid-layout XML, creating SEQUEL objects on a host connection, parsing
' length/precision text, prompting for runtime variables, building host commands that move user
' spaces between libraries, launching shell requests and scanning expressions for names and
' aggregate functions. SharpGridXMLCleaner runs SharpGridRemoveXML repeatedly, one tag at a time.
' MoveAS400Object builds its delete and duplicate commands through DLTCMD and CRTDUPCMD, choosing
' the command by the connection's SEQUEL version. containsGroupingFunction walks an expression by
' calling GetName, which advances the caller's position. CheckRunTimeVariables hides and re-shows
' the shared late-bound Progress object through ShowProcessing, so progress display works only
' after Progress has been assigned.
Imports ADODB
Imports System.Text.RegularExpressions
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

Public Module modDesignCommon

	Public CurrentVersion As String
	Public PhysicalFilesOnly As Boolean
	Public gbClientAccessLevelOK As Boolean
	Public ClientAccessVersion As Short

	Public Enum Enum_LogType
		FullLog
		FirstLevel
		SecondLevel
	End Enum

	Public Enum GrdVariablesRow
		Name = 0
		variableType = 1
		Length = 2
		Prompt = 3
		DefaultValue = 4
		IntegrityTest = 5
		OmitLeading = 6
		OmitTrailing = 7
		ExtendedHelp = 8
		designvalue = 9
		Precision = 10
	End Enum


	Public GettingObjectsFlag As Boolean
	Public IgnoreJobLogMsg As Boolean

	Public CancelAddFileFlag As Boolean
	''Virtual Environment Constants----------------------------------------------
	''-------------------------------------------------------------------------------
	Public Const WS_THICKFRAME As Int32 = &H40000

	Public Const GWL_STYLE As Short = (-16)
	Public Const SWP_NOZORDER As Short = &H4S
	Public Const SWP_NOMOVE As Short = &H2S
	Public Const SWP_NOSIZE As Short = &H1S
	Public Const SWP_DRAWFRAME As Short = &H20S
	Public Const EM_GETFIRSTVISIBLELINE As Short = &HCEs
	Public Const EM_CHARFROMPOS As Short = 215
	Public Const EM_POSFROMCHAR As Short = 214

	Public Const MAX_PATH As Short = 255
	Public Const MAX_NAME As Short = 40

	Public strFindText As String
	Public strReplaceText As String
	Public FindWholeWord As Boolean
	Public FindCase As Boolean

	Public Progress As Object

	''' <summary>
	''' Field order matches the Win32 left, top, right, bottom rectangle layout that IntersectRect
	''' fills by reference, so the fields must not be reordered.
	''' </summary>
	Public Structure Rect
		Dim Left_Renamed As Int32
		Dim Top As Int32
		Dim Right_Renamed As Int32
		Dim Bottom As Int32
	End Structure

	Public Structure PointL
		Dim x As Int32
		Dim Y As Int32
	End Structure

	Public Structure UndoStruct
		Dim sText As String
		Dim lSelStart As Int32
		Dim lSelLength As Int32
		Dim StepNumber As Int32
	End Structure

	Public Declare Function SetWindowLong Lib "user32"  Alias "SetWindowLongA"(ByVal hWnd As Int32, ByVal nIndex As Int32, ByVal dwNewLong As Int32) As Int32
	Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Int32, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal Y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32
	Public Structure POINTAPI
		Dim x As Int32
		Dim Y As Int32
	End Structure
	Public Declare Function IntersectRect Lib "user32" (ByRef lpDestRect As Rect, ByRef lpSrc1Rect As Rect, ByRef lpSrc2Rect As Rect) As Int32
	Public Declare Function SendMessageBystring Lib "user32"  Alias "SendMessageA"(ByVal hWnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As String) As Int32
	Public Declare Function GetTextExtentPoint32 Lib "gdi32"  Alias "GetTextExtentPoint32A"(ByVal hdc As Int32, ByVal lpsz As String, ByVal cbstring As Int32, ByRef lpsize As Size) As Int32
	Public Declare Function SHGetSpecialFolderLocation Lib "shell32" (ByVal hWndOwner As Int32, ByVal nFolder As Int32, ByRef ppidl As Int32) As Int32
	Public Declare Function SHGetPathFromIDList Lib "shell32"  Alias "SHGetPathFromIDListA"(ByVal pidl As Int32, ByVal szPath As String) As Int32

	Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Int32, ByVal dx As Int32, ByVal dy As Int32, ByVal cButtons As Int32, ByVal dwExtraInfo As Int32)
	Public Const MOUSEEVENTF_LEFTDOWN As Short = &H2S
	Public Const MOUSEEVENTF_ABSOLUTE As Short = &H8000S
	Public Const MOUSEEVENTF_LEFTUP As Short = &H4S

	Public Declare Function SetWindowText Lib "user32"  Alias "SetWindowTextA"(ByVal hWnd As Int32, ByVal lpString As String) As Int32


	Public Const CWB_OK As Short = 0 'no error
	''added next constant for multi-doc desktop interface
	Private Const GW_OWNER As Short = 4
	Public currentSystem As String

	Public Const LVM_GETITEMPOSITION As Int32 = &H1010
	Public Const HWND_TOPMOST As Short = -1
	Public Const CB_SETDROPPEDWIDTH As Short = &H160S
	Public Const CB_GETDROPPEDSTATE As Short = &H157S
	Public Const hWnd_NOTOPMOST As Short = -2

	''' <summary>
	''' Reads and writes the shared utility setting directly, so this module and the utility library
	''' always see the same value.
	''' </summary>
	Public Property FileFieldQualification() As Boolean
		Get
			Return SEQUEL.Common.Utilities.Utility.FileFieldQualification
		End Get
		Set(ByVal value As Boolean)
			SEQUEL.Common.Utilities.Utility.FileFieldQualification = value
		End Set
	End Property

	''' <summary>
	''' When no connection collection exists yet, a new empty collection is returned for this call
	''' only; it is not stored on VPConnector.
	''' </summary>
	Public ReadOnly Property ActiveConnections() As SEQUELconnections
		Get
			Dim conns As SEQUELconnections
			If VPConnector.Connections Is Nothing Then
				conns = New SEQUELconnections()
			Else
				conns = VPConnector.Connections
			End If
			Return conns
		End Get
	End Property

	''' <summary>
	''' Pads with Length spaces before cutting, so the result is always exactly Length characters,
	''' e.g. safeLeft("AB", 4) gives "AB  ".
	''' </summary>
	Public Function safeLeft(ByVal strVal As String, ByVal Length As Integer) As String
		Return Left(strVal & Space(Length), Length)
	End Function

	''' <summary>
	''' With Length &gt; 0 the result is padded to exactly Length characters: safeMid("ABC", 2, 4)
	''' gives "BC  ".
	''' </summary>
	Public Function safeMid(ByVal strVal As String, ByVal Start As Integer, Optional ByVal Length As Integer = 0) As String
		Dim sResult As String
		If Length > 0 Then
			sResult = Mid(strVal & Space(Start + Length + 1), Start, Length)
		Else
			' Without Length the padding stays in the result, so safeMid("ABC", 2) gives "BC"
			' followed by three spaces rather than "BC".
			sResult = Mid(strVal & Space(Start + 1), Start)
		End If
		Return sResult
	End Function

	''' <summary>
	''' Clamps Length to the string length, so safeRight("AB", 5) returns "AB".
	''' </summary>
	Public Function safeRight(ByVal strVal As String, ByVal Length As Integer) As String
		If Len(strVal) < Length Then
			Length = Len(strVal)
		End If
		Return Right(strVal, Length)
	End Function

	Public Sub WriteStringToDisk(sXML As String, Optional ByVal sName As String = "VPTest", Optional ByVal sSuffix As String = "Dev")
		
	End Sub

	''remove excess XML tags
	Public Function SharpGridRemoveXML(ByVal sXML As String, ByVal sTag As String, Optional ByVal bProp As Boolean = False) As String
		' Removes only the first match per call. Without bProp it deletes a self-closing "<Tag/>"
		' if present, otherwise the span from "<Tag" to the first following "</Tag>"; with bProp
		' it deletes from "<Prop name="Tag" through the next ">". Input without a match comes back
		' unchanged.
		Dim iPtr, iPtr2 As Int32
		Dim sCleanXML As String

		sCleanXML = sXML
		''remove single tokens
		If bProp = False Then
			iPtr = InStr(1, sXML, "<" & sTag & "/>")
			If iPtr > 0 Then
				' "<Tag/>" is Len(sTag) + 3 characters long, so Mid restarts right after its
				' closing ">".
				sCleanXML = Left(sXML, iPtr - 1) & Mid(sXML, iPtr + Len(sTag) + 3)
			Else
				''remove XML secions
				iPtr = InStr(1, sXML, "<" & sTag)
				If iPtr > 0 Then
					' The closing "</Tag>" is also Len(sTag) + 3 characters, so the cut ends just
					' past its ">"; with no closing tag nothing is removed.
					iPtr2 = InStr(iPtr + 1, sXML, "</" & sTag & ">")
					If iPtr2 > 0 Then sCleanXML = Left(sXML, iPtr - 1) & Mid(sXML, iPtr2 + Len(sTag) + 3)
				End If
			End If
		Else
			''code to remove properties
			iPtr = InStr(1, sXML, "<Prop name=""" & sTag)
			If iPtr > 0 Then
				' Only up to the first ">" after the property start is dropped.
				iPtr2 = InStr(iPtr + 1, sXML, ">")
				If iPtr2 > 0 Then sCleanXML = Left(sXML, iPtr - 1) & Mid(sXML, iPtr2 + 1)
			End If
		End If

		SharpGridRemoveXML = sCleanXML
	End Function

	Public Function SharpGridXMLCleaner(sXML As String, Optional ByVal bRemoveCols As Boolean = True, Optional sName As String = "VPTest", Optional ByVal bRegroup As Boolean = False) As String


		WriteStringToDisk(sXML, sName, "0_Before_XML_Clean")


		'remove CellStyleConditions tokens to avoid reset while regrouping
		Dim iPtr As Integer
		Dim sCleanXML As String

		' Each "<CellStyleConditions/>" token (22 characters) is overwritten in place with 22
		' spaces, so the search can restart at 1 and still end once every token is blanked, and
		' the string length stays the same.
		iPtr = InStr(1, sXML, "<CellStyleConditions/>")
		Do While iPtr > 0
			Mid(sXML, iPtr, 22) = Space(22)
			iPtr = InStr(1, sXML, "<CellStyleConditions/>")
		Loop

		''remove minimum and maximum width
		sXML = SharpGridRemoveXML(sXML, "ColWidthMax", True)
		sXML = SharpGridRemoveXML(sXML, "ColWidthMin", True)


		' Count properties go first, then whole sections; each section call removes a single
		' block, so a second block with the same tag would remain.
		If bRemoveCols Then
			''remove row and column count
			sXML = SharpGridRemoveXML(sXML, "DataColCount", True)
			sXML = SharpGridRemoveXML(sXML, "RowCount", True)

			If gbDebugLogging Then WriteStringToDisk(sXML, sName, "1_Before_Columns")
			''remove columns
			sXML = SharpGridRemoveXML(sXML, "Columns")


			If gbDebugLogging Then WriteStringToDisk(sXML, sName, "2_Before_Groups")
			''remove groups
			sXML = SharpGridRemoveXML(sXML, "Groups")

			If gbDebugLogging Then WriteStringToDisk(sXML, sName, "3_Before_Filters")
			''remove filters
			sXML = SharpGridRemoveXML(sXML, "Filters")


			'do not remove CellStyleConditions on re-group
			If bRegroup = False Then
				' On a regroup the CellStyleConditions section is kept; only its empty
				' self-closing tokens were blanked above.
				If gbDebugLogging Then WriteStringToDisk(sXML, sName, "4_Before_CellStyleConditions")
				sXML = SharpGridRemoveXML(sXML, "CellStyleConditions")
			End If

			If gbDebugLogging Then WriteStringToDisk(sXML, sName, "5_Before_ValueItemsCollection")
			''remove legend groups
			sXML = SharpGridRemoveXML(sXML, "ValueItemsCollection")
		End If

		WriteStringToDisk(sXML, sName, "6_After_XML_Clean")

		sCleanXML = sXML
		SharpGridXMLCleaner = sCleanXML
	End Function

	''return the new object to the calling procedure
	''ExistingObject param can be nothing
	Public Function CreateSEQUELobject(ByRef objSystem As String, _
	 ByRef objLibrary As String, ByRef objName As String, Optional ByRef ExistingObject As SEQUELobject = Nothing, _
	 Optional RepositoryName As String = "", Optional RepositoryFilePath As String = "", Optional RepositoryFileName As String = "") As SEQUELobject

		' Gets or adds the connection for objSystem, then adds the named object, typed as Unknown
		' or with ExistingObject's type, and copies ExistingObject's contents into it.
		Dim tmpObject As SEQUELobject
		Dim tmpConnection As SEQUELconnection

		On Error GoTo ErrorHandler

		tmpObject = Nothing
        tmpConnection = ActiveConnections.Add(objSystem, "", "", "*SEQUEL")
        If Not tmpConnection Is Nothing Then
            If ExistingObject Is Nothing Then
                tmpObject = tmpConnection.SEQUELobjects.Add(objLibrary, objName, SEQUELobject.ObjectTypeEnum.Unknown)
            Else
                tmpObject = tmpConnection.SEQUELobjects.Add(objLibrary, objName, ExistingObject.ObjectType)
            End If
        End If
        If Not ExistingObject Is Nothing Then
            CopySEQUELObject(tmpObject, ExistingObject)
        End If
        ' Repository name, path and file are set together, and only when a repository name is
        ' given.
        If RepositoryName <> "" Then
            tmpObject.RepositoryName = RepositoryName
            tmpObject.RepositoryFilePath = RepositoryFilePath
            tmpObject.RepositoryFileName = RepositoryFileName
        End If
        Return tmpObject

    ErrorHandler:
		' Errors set the shared ExitCode and show the connection's last exit message for its
		' system.
		Const strRoutine As String = "CreateSEQUELobject"
		ExitCode = ExitCodeEnum.ErrorOccurred
		If Not tmpConnection Is Nothing Then
			ShowErrorMessage(tmpConnection.GetExitMsg("*LAST"), tmpConnection.SystemName)
        Else
            Return Nothing
        End If
    End Function
	''' <summary>
	''' Returns the length and sets Precision by reference: "SINGLE" gives -1, "DOUBLE" gives -2,
	''' "9,2" gives 9 with Precision 2, and "40" gives 40 with Precision 0.
	''' </summary>
	Public Function GetLnPfromString(ByRef Length As String, Optional ByRef Precision As Short = 0) As Short

		Dim sLen As String
		Dim lLen As Double
		Dim iPtr As Short

		Select Case Length
			Case "SINGLE"
				GetLnPfromString = -1
			Case "DOUBLE"
				GetLnPfromString = -2
			Case Else
				' Val reads leading digits only, so text after the number is ignored; the trailing
				' space keeps Mid valid when the comma is the last character.
				sLen = Length & " "
				iPtr = InStr(sLen, ",")
				If iPtr > 0 Then
					' get the precision
					Precision = Val(Mid(sLen, iPtr + 1))
					lLen = Val(Left(sLen, iPtr - 1))
				Else
					Precision = 0
					lLen = Val(sLen)
				End If
				' Lengths above 32767 do not fit a Short and come back as 0.
				If lLen > 32767 Then
					GetLnPfromString = 0
				Else
					GetLnPfromString = CShort(lLen)
				End If
		End Select
		Exit Function

	End Function

	Public Function RemoveAllVariablesFromObject(ByRef varObject As SEQUELvariables)
		Return CopyFacade.RemoveAllVariablesFromObject(varObject)
	End Function

	''return true if OK to continue, false if cancel or error
	Public Function CheckRunTimeVariables(ByRef tmpObject As SEQUELobject, Optional ByRef strAction As String = "", Optional ByRef designMode As Boolean = False, Optional ByRef frmDsn As System.Windows.Forms.Form = Nothing, Optional ByVal COMFormHwnd As Int32 = 0, Optional ByVal isReprompt As Boolean = False) As Boolean
		' Returns True at once when the object has no variables or its type is not one of the
		' listed kinds; otherwise it prompts only if at least one variable has an empty value.
		Dim tmpVar As SEQUELvariable
		Dim ContinueFlag As Boolean
		Dim promptNeeded As Boolean
		Dim ExactLengthReqd As Boolean
		Dim bShowProgress As Boolean
		Dim currentHwnd As Integer
		' an object may have fields with runtime variables, but if no variable is
		' used, ignore the object -

		On Error GoTo ErrorHandler

		ContinueFlag = True
		If tmpObject.SEQUELvariables.count = 0 Then
			Return True
		End If


		Select Case tmpObject.ObjectType
			Case SEQUELobject.ObjectTypeEnum.ClientReport, SEQUELobject.ObjectTypeEnum.HostReport, SEQUELobject.ObjectTypeEnum.View, SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.Application, SEQUELobject.ObjectTypeEnum.ClientTable, SEQUELobject.ObjectTypeEnum.script

				For Each tmpVar In tmpObject.SEQUELvariables
					If String.IsNullOrEmpty(tmpVar.VariableValue) Then
						promptNeeded = True
						Exit For
					End If
				Next

			Case Else
				Return True
		End Select

		If promptNeeded Then
			' Dependency prompts require values of exact length.
			If strAction = "DependencyPrompt" Then ExactLengthReqd = True
			bShowProgress = False
			' A visible progress window is hidden before prompting and errors while checking it
			' are ignored, so a missing or broken Progress object cannot stop the prompt.
			On Error Resume Next
			If Not Progress Is Nothing Then
				If Progress.Visible Then
					bShowProgress = True
					Call ShowProcessing(False, 0)
				End If
			End If
			On Error GoTo ErrorHandler
			' ShowPrompt returns False when the user cancels, which resets the cursor and makes
			' the caller stop.
			ContinueFlag = tmpObject.SEQUELvariables.ShowPrompt(designMode, ExactLengthReqd, , COMFormHwnd, isReprompt)
			If ContinueFlag Then
				ContinueFlag = True
				If bShowProgress Then
					' Progress is re-shown only if it was visible before and the object's first
					' runtime estimate is above 1.
					If tmpObject.ObjectRunTime_First > 1 Then
						Call ShowProcessing(True, tmpObject.ObjectRunTime_First)
					End If
				End If
			Else
				CursorReset(True)
				Return False
			End If
		End If

		Return ContinueFlag
' Errors are logged and the current ContinueFlag is returned, so an error after a successful
' prompt still lets the caller continue.
ErrorHandler:
		DebugPrint("modDesignCommon_CheckRunTimeVariables error: " & Err.Number & " " & Err.Description)
		Return ContinueFlag
	End Function


	''' <summary>
	''' Builds the duplicate command; for example fromLib "LIBA", object "OBJ1", toLib "LIBB" gives
	''' "CRTDUPSQL OBJ(OBJ1) FROMLIB(LIBA) TOLIB(LIBB) OBJTYPE(*USRSPC) NEWOBJ(OBJ1)" on newer
	''' versions.
	''' </summary>
	Public Function CRTDUPCMD(ByRef Con As SEQUELconnection, ByRef fromLib As String, ByRef fromObj As String, ByRef toLib As String, ByRef toObj As String) As String

		' Versions are compared as text, so the ordering holds only while versions share this
		' fixed-width dotted form.
		If Con.SEQUELVersion < "11.02.150413" Then
			CRTDUPCMD = "CRTDUPOBJ"
		Else
			CRTDUPCMD = "CRTDUPSQL"
		End If
		CRTDUPCMD = CRTDUPCMD & String.Format(" OBJ({1}) FROMLIB({0}) TOLIB({2}) OBJTYPE(*USRSPC) NEWOBJ({3})", fromLib, fromObj, toLib, toObj)
	End Function

	''' <summary>
	''' Older versions delete the user space with DLTUSRSPC, newer ones with DLTSQOBJ; both take the
	''' library and object names in the same order.
	''' </summary>
	Public Function DLTCMD(ByRef Con As SEQUELconnection, ByRef Library As String, ByRef obj As String) As String

		If Con.SEQUELVersion < "11.02.150413" Then
			DLTCMD = String.Format("DLTUSRSPC USRSPC({0}/{1})", Library, obj)
		Else
			DLTCMD = String.Format("DLTSQOBJ {0}/{1} *USRSPC", Library, obj)
		End If
	End Function

	''delete an as400 object and replace it with another object with the same name
	Public Function MoveAS400Object(ByRef Con As SEQUELconnection, ByRef fromLib As String, ByRef fromObj As String, ByRef toLib As String, Optional ByRef replaceExisting As Boolean = False) As Boolean

		' Duplicates fromObj into toLib under the same name and, on success, deletes it from
		' fromLib. The result reflects the duplicate step only; the return code of the final
		' delete is not checked.
		Dim retCode As Short
		Dim sCommand As String
		Dim bReturn As Boolean

		bReturn = True
        ' Replacement is skipped for *LIBL (compared case-insensitively) and when the object is
        ' absent from toLib, in which case the duplicate is tried directly.
        If replaceExisting And StrComp(toLib, "*LIBL", CompareMethod.Text) <> 0 Then
            If ObjectExists(Con, fromObj, toLib, "*USRSPC", , False) Then
                ' Public authority on the source is revoked and then copied from the existing
                ' target object, which must still exist at this point for REFOBJ to work.
                sCommand = String.Format("RVKOBJAUT OBJ({0}/{1}) OBJTYPE(*USRSPC) USER(*PUBLIC) AUT(*ALL)", fromLib, fromObj)
                Call Con.RunAS400Command(sCommand, False)
                sCommand = String.Format("GRTOBJAUT OBJ({0}/{1}) OBJTYPE(*USRSPC) REFOBJ({2}/{1})", fromLib, fromObj, toLib)
                Call Con.RunAS400Command(sCommand, False)
                ' The caller needs *ADD and then *USE on the target library; failing either check,
                ' or the delete that follows, returns False before anything is copied.
                sCommand = String.Format("CHKOBJ OBJ({0}) OBJTYPE(*LIB) AUT(*ADD)", toLib)
                retCode = Con.RunAS400Command(sCommand, False)
                If retCode = 0 Then
                    sCommand = "CHKOBJ OBJ(" & toLib & ") OBJTYPE(*LIB) AUT(*USE)"
                    retCode = Con.RunAS400Command(sCommand, False)
                End If
                If retCode <> 0 Then
                    Return False
                End If
				sCommand = DLTCMD(Con, toLib, fromObj)
				retCode = Con.RunAS400Command(sCommand, False)
				If retCode <> 0 Then
					Return False
				End If
			End If
		End If

		' The source and target names are both fromObj, so the copy replaces the object just
		' deleted.
		sCommand = CRTDUPCMD(Con, fromLib, fromObj, toLib, fromObj)
		retCode = Con.RunAS400Command(sCommand, False)
		If retCode <> 0 Then
			bReturn = False
		Else
			sCommand = DLTCMD(Con, fromLib, fromObj)
			retCode = Con.RunAS400Command(sCommand, False)
		End If

		Return bReturn
	End Function

	''' <summary>
	''' A quoted request splits at the closing quote: '"C:\a b.exe" x.txt' gives 'C:\a b.exe' as the
	''' program and ' x.txt' as the rest. An unquoted request is taken whole, with an empty
	''' remainder.
	''' </summary>
	Public Function RunAppRequest(ByVal hWndParent As Int32, ByRef sRequest As String, Optional ByRef lWindowType As Int32 = 1) As Int32
		Dim sVerb, sFileName As String
		Dim lPtr As Short


		If Left(sRequest, 1) = ControlChars.Quote Then
			lPtr = InStr(2, sRequest, ControlChars.Quote)
		Else
			lPtr = Len(sRequest)
		End If

		''strip quotes
		sVerb = Mid(sRequest, 1, lPtr)
		' Each pass strips one leading and one trailing character while the text starts with a
		' quote.
		While Left(sVerb, 1) = ControlChars.Quote
			sVerb = Mid(sVerb, 2, Len(sVerb) - 2)
		End While

		''get the paramters & file name
		sFileName = Mid(sRequest, lPtr + 1)
		' The remainder keeps any leading space; it is only unquoted when it starts with a quote.
		While Left(sFileName, 1) = ControlChars.Quote
			sFileName = Mid(sFileName, 2, Len(sFileName) - 2)
		End While

		' The result is ShellExecute's return value, with lWindowType as the window show mode.
		RunAppRequest = ShellExecute(hWndParent, "", sVerb, sFileName, "", lWindowType)

	End Function

	Public Sub DeleteFile(ByVal sFile As String)
		SEQUEL.Common.Utilities.Utility.DeleteFile(sFile)
	End Sub

    ''handle field qualification
    Function qualifyName(ByRef fld As String, ByRef fil As String, Optional ByRef fileFieldQual As Object = Nothing) As String
        Dim Qualified As Boolean
        qualifyName = SEQUEL.Data.ColumnNameFacade.QualifyName(fld, fil, fileFieldQual)
    End Function


	'''check keystroke to allow entry of whole numbers only

	Public Sub AllowWholeNumbersOnly(ByRef KeyStroke As Short)
		' Digits, code 46 and Backspace pass through; any other key is set to 0 so the keystroke
		' is discarded.
		If (KeyStroke < System.Windows.Forms.Keys.D0 Or KeyStroke > System.Windows.Forms.Keys.D9) And (KeyStroke <> 46 And KeyStroke <> System.Windows.Forms.Keys.Back) Then
			KeyStroke = 0
		End If
	End Sub


	''' <summary>
	''' Falls back to the plain statement when the formatted one is empty; errors are ignored.
	''' </summary>
	Public Function FormattedSQL(ByRef tmpObj As SEQUELobject) As String
		On Error Resume Next
		FormattedSQL = tmpObj.sqlStmtFormatted
		If String.IsNullOrEmpty(FormattedSQL) Then
			FormattedSQL = tmpObj.sqlStmt
		End If
	End Function

	''return the minimum of the val of curval or limit
	''curval is of type object so we can pass numerics or nulls
	Public Function limitMax(ByRef curVal As Object, ByRef limit As Double) As Int32
		' Val turns text or numbers into a Double, and assigning it to Int32 rounds it, so
		' limitMax("7.5", 10) gives 8 and limitMax("150", 100) gives 100.
		If Val(curVal) > limit Then
			limitMax = limit
		Else
			limitMax = Val(curVal)
		End If
	End Function
    Function GetTypeExt(ByRef FileFormat As String) As String
        Dim s As String

        ' Need to throw away the wildcards so that the file type gets computed correctly
        ' Match files of the form AAAA(*XXX) and return the XXX part (hopefully)

        Try
            ' Captures from "(*." up to the last ")", so "Excel (*.xls)" gives ".xls"; when there
            ' is no match, Groups(1).Value is an empty string.
            s = Regex.Match(FileFormat, "\(\*(\..+)\)").Groups(1).Value
        Catch ex As Exception
            DebugPrint("GetTypeExt failed for FileFormat " + FileFormat)
            DebugPrint(ex.Message)
        End Try

        Return s
    End Function


    Public Function GetLastLibl(ByRef SystemName As String) As String
        GetLastLibl = RegistrySettings.GetLastLibl(SystemName)
    End Function


    Public Function GetLastLibrary(ByRef SystemName As String) As String
        GetLastLibrary = RegistrySettings.GetLastLibrary(SystemName)
    End Function

    ''' <summary>
    ''' Writes the value under the "LastLibrary" setting for that system.
    ''' </summary>
    Public Sub SaveLastLibrary(ByVal SystemName As String, ByVal LibraryName As String)
        RegUtil.SetSystemSetting(SystemName, "LastLibrary", LibraryName)
    End Sub

    ''' <summary>
    ''' Returns the low 16 bits sign-extended: &amp;H1FFFE has bit 15 set, so all upper bits are set
    ''' and the result is -2, while &amp;H10005 gives 5.
    ''' </summary>
    Public Function LoWord(ByRef lParam As Int32) As Int32

        If lParam And 32768 Then
            LoWord = lParam Or &HFFFF0000
        Else
            LoWord = lParam And &HFFFF&
        End If
    End Function

	''' <summary>
	''' Does nothing when Progress is not set. The window is shown only while msgLevel is below 3
	''' and is owned by formHwnd, or by the active form when none is given.
	''' </summary>
	Public Sub ShowProcessing(ByRef ShowForm As Boolean, Optional ByRef estTime As Integer = 0, Optional ByVal formHwnd As Integer = 0)
		Dim frmActive As System.Windows.Forms.Form

		On Error Resume Next
		If Progress Is Nothing Then
			Exit Sub
		End If
		If ShowForm Then
			If msgLevel < 3 Then
				If formHwnd = 0 Then
					frmActive = System.Windows.Forms.Form.ActiveForm
					If Not frmActive Is Nothing Then
						formHwnd = CInt(frmActive.Handle)
					End If
				End If
				Progress.Show("Processing ViewPoint Request", "ViewPoint", True, estTime, formHwnd)
			End If
		Else
			Progress.Hide()
		End If
	End Sub

	''return true if the expression uses a grouping function
	Public Function containsGroupingFunction(ByRef Expr As String) As Boolean
		' SUM counts only when the whole expression has no comma, and the scan stops at the first
		' SUM either way; COUNT, MAX, MIN, AVG, SDEV and VAR always count.
		Dim sExpr As String = Expr
		Dim sName As String
		Dim iPos As Short = 1

		sName = GetName(iPos, sExpr)
		Do While sName <> vbNullString
			' GetName leaves iPos one past the character that ended the name, so iPos - 1 is that
			' character; only names directly followed by "(" are treated as function calls.
			If Mid(sExpr, iPos - 1, 1) = "(" Then
				Select Case sName
					Case "SUM"
						If InStr(Expr, ",") = 0 Then
							containsGroupingFunction = True
						End If
						Exit Do
					Case "COUNT", "MAX", "MIN", "AVG", "SDEV", "VAR"
						containsGroupingFunction = True
						Exit Do
				End Select
			End If
			sName = GetName(iPos, sExpr)
		Loop
	End Function

	''return the next name in the expression, starting at Start
	Public Function GetName(ByRef Start As Short, ByRef Exprsn As String) As String
		' Returns the next name in upper case and moves Start one past the character that ended
		' it. For "SUM(A)" from 1 it returns "SUM" with Start at 5. It returns an empty result
		' when no name starts before the last character.
		Dim iPos As Short
		Dim iLen As Short
		Dim sChar As String

		On Error Resume Next
		iPos = Start
		iLen = Len(Exprsn)
		Do
			' The scan stops once iPos reaches the length, so a one-character name in the last
			' position is never returned.
			If iPos >= iLen Then
				Exit Function
			End If
			sChar = Ucase400(Mid(Exprsn, iPos, 1))
			iPos = iPos + 1
			''skip quoted strings
			If sChar = "'" Or sChar = """" Then
				' Quoted text is skipped up to its closing quote; a doubled quote counts as part
				' of the text and the skip continues.
				Do
					iPos = InStr(iPos, Exprsn, sChar)
					If iPos <= 0 Or iPos >= iLen Then
						Exit Function
					End If
					iPos = iPos + 1
				Loop While Mid(Exprsn, iPos, 1) = sChar
			End If
		Loop Until sChar >= "@" And sChar <= "Z" Or InStr("$#§ÆØÅÄÖ£¥ÃÕÑàÐ", sChar) > 0

		' A name starts at an upper-cased character from "@" to "Z" or one of the listed national
		' characters; after that, digits and "_" are also accepted.
		Start = iPos
		iPos = iPos - 1
		Do
			' At the end of the text Start is bumped once more so that Start - iPos - 1 still
			' gives the full length: "A+BC" from 3 ends with Start 6 and returns "BC".
			If Start > iLen Then
				Start = Start + 1
				Exit Do
			End If
			sChar = Ucase400(Mid(Exprsn, Start, 1))
			Start = Start + 1
		Loop While sChar >= "@" And sChar <= "Z" Or InStr("$#§ÆØÅÄÖ£¥ÃÕÑàÐ", sChar) > 0 Or sChar = "$" Or sChar = "#" Or sChar >= "0" And sChar <= "9" Or sChar = "_"

		GetName = UCase(Mid(Exprsn, iPos, Start - iPos - 1))
	End Function

End Module
