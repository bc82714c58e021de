' Holds output settings for the SEQUEL object, along with the steps that fill in, rebuild and
' release its state. ValidateObject asks the host for an object's description and uses the
' returned type name to pick which name, library and text fields to set. DescribeTableResult
' builds the table result columns, first creating a temporary table when commands are present. The
' PC format name and description lists are index-aligned, which ASoutFileTypeStr and
' ASoutFileTypeExt rely on. Most remaining properties are plain accessors over mvar fields shared
' with the rest of the partial class.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Imports Microsoft.VisualBasic.Compatibility
Imports SEQUEL.Common.Utilities
Imports VB = Microsoft.VisualBasic

Partial Public Class SEQUELobject
	Inherits System.MarshalByRefObject

	''' <summary>
	''' Rebuilds sqlStmt only when Syntax is "*SEQUEL" and the join clause contains JOIN
	''' (case-insensitive). The rebuilt statement uses the join keyword that mvarExecJoinType asks
	''' for; SQLclause(cljoin) itself is not changed.
	''' </summary>
	Private Sub UpdateJoinStmt()
        If Syntax = "*SEQUEL" Then
            Dim CurLeading As String
            Dim RestOfStmt As String
            Dim VarWhere As Short
            VarWhere = InStr(1, SQLclause(SQLClauseType.cljoin), "JOIN", CompareMethod.Text)
            If VarWhere > 0 Then
                Select Case mvarExecJoinType
                    Case ExecJoinTypeEnum.PARTOUT
                        CurLeading = "PARTIAL OUTER "
                    Case ExecJoinTypeEnum.ONLYDFT
                        CurLeading = "ONLY DEFAULT "
                    Case Else
                        CurLeading = "INNER "
                End Select
                ' Compares the text before JOIN with the wanted prefix. For example, "INNER JOIN T
                ' ON ..." gives VarWhere 7 and a prefix of "INNER ", so nothing changes for the
                ' default type. PARTOUT gives a mismatch, and the statement is rebuilt as "PARTIAL
                ' OUTER JOIN T ON ...". A clause that starts with JOIN has an empty prefix, so it
                ' is always rebuilt.
                If CurLeading <> Mid(SQLclause(SQLClauseType.cljoin), 1, VarWhere - 1) Then
                    RestOfStmt = Mid(SQLclause(SQLClauseType.cljoin), VarWhere)
                    ' Clauses are joined with single spaces in a fixed order, so an empty clause
                    ' still adds its separating space.
                    sqlStmt = SQLclause(SQLClauseType.clselect) & " " & SQLclause(SQLClauseType.clfrom) & " " & CurLeading & RestOfStmt & " " & SQLclause(SQLClauseType.clwhere) & " " & SQLclause(SQLClauseType.clgroup) & " " & SQLclause(SQLClauseType.clhaving) & " " & SQLclause(SQLClauseType.clunion) & " " & SQLclause(SQLClauseType.clorder) & " " & SQLclause(SQLClauseType.clfetch)
                End If
            End If
        End If
	End Sub
	
	Public Sub SEQUELColumnsReset()
		mvarSEQUELcolumns = Nothing
	End Sub
	
	Friend Sub Construct()
	End Sub
	
	''' <summary>
	''' Releases the object graphs held by the instance. Any open view is ended with EndExec before
	''' the column, option and variable collections are cleared.
	''' </summary>
	Friend Sub clearObject()
		'MAKE SURE TO NULL OUT ALL VARIABLES
		'OTHERWISE THE MEMORY WON'T BE RELEASED
		
		mvarTableDimensions = Nothing
		mvarTableColumns = Nothing
		mvarTableCategories = Nothing
		If mvarViewIsOpen Then EndExec()
		mvarSEQUELcolumns = Nothing
		mvarSEQUELoptions = Nothing
		mvarSEQUELvariables = Nothing
		mvarTableCommands = Nothing
		mvarTableResultColumns = Nothing
		mvarTableResultSequence = Nothing
		
	End Sub
	
	''' <summary>
	''' Does the same release as clearObject and also reports the unload to VPConnector. It drops
	''' mvarFmt only when ParseLocal is set, and clears SQConnection last so that EndExec can still
	''' run before it.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
		
        VPConnector.ObjectLoaded("SEQUELobject", UpgradeSupport.ObjPtr(Me), False)
		
        If ParseLocal Then
            mvarFmt = Nothing
        End If
		
		mvarTableDimensions = Nothing
		mvarTableColumns = Nothing
		mvarTableCategories = Nothing
		If mvarViewIsOpen Then EndExec()
		mvarSEQUELcolumns = Nothing
		mvarSEQUELoptions = Nothing
		mvarSEQUELvariables = Nothing
		mvarTableCommands = Nothing
		mvarTableResultColumns = Nothing
		mvarTableResultSequence = Nothing
		SQConnection = Nothing
		
	End Sub

	''' <summary>
	''' Fetches the object description through a host program call and sets type, names, creation
	''' date/time and text from it. A non-empty status makes it raise an error instead of going on.
	''' </summary>
	Private Sub ValidateObject()
		Dim sts As String
		Dim CmdString As String
		' A fixed length of 21 pads "library/name" with spaces, so the fields of the command
		' string stay at fixed widths.
		Dim ObjectName As New Compatibility.VB6.FixedLengthString(21)
		Dim ConvertObjectName As String
		Dim ObjectData(73) As Byte

		Dim YY As Short
		Dim YR As Short
		Dim MO As Short
		Dim DD As Short
		Dim HR As Short
		Dim MN As Short
		Dim ObjectDate As String
		With SQConnection
			ObjectName.Value = mvarObjectLibrary & "/" & mvarObjectName
			CmdString = "RTVOBJD   " & ObjectName.Value & "*USRSPC   "
			.PgmParm = CmdString
			.CallPgm(sts)
			If sts <> vbNullString Then
				CmdString = .GetPgmParm(256)
				' -2147221504 is vbObjectError; the number is taken from characters 4 to 10 of the
				' status, so a value of 0001234 becomes vbObjectError + 1234.
				Err.Number = -2147221504# + CDbl(Mid(sts, 4, 7))
				Err.Description = Trim(sts) & " - " & Trim(CmdString)
				Err.Raise(Err.Number, "ViewPoint.SEQUELObject",  Err.Description)
			End If
			' Byte layout read below: the type name is at offsets 0 to 9, the text at 10 to 59 and
			' the 13-character date field at 60 to 72.
			.GetPgmParmA(ObjectData, 73)
		End With

		ConvertObjectName = Trim(SQConnection.ConvertEBCDICarray(ObjectData, 0, 10))
		ObjectDate = SQConnection.ConvertEBCDICarray(ObjectData, 60, 13)

		' The date field is split into a three-character part added to 1900 and five two-character
		' parts starting at positions 4, 6, 8, 10 and 12. The first three parts feed DateSerial
		' and the last three feed TimeSerial. CShort throws if any part is not numeric.
		YY = CShort(1900# + CDbl(Left(ObjectDate, 3)))
		YR = CShort(Mid(ObjectDate, 4, 2))
		MO = CShort(Mid(ObjectDate, 6, 2))
		DD = CShort(Mid(ObjectDate, 8, 2))
		HR = CShort(Mid(ObjectDate, 10, 2))
		MN = CShort(Mid(ObjectDate, 12, 2))
		mvarObjectCrtDate = DateSerial(YY, YR, MO)
		mvarObjectCrtTime = TimeSerial(DD, HR, MN)

		' A type name not listed here leaves mvarObjectType and the name fields unchanged. SQLDASH
		' sets only the type. The SQLSCRV variants differ from SQLSCRIPT only in setting
		' mvarScriptView to True.
		Select Case ConvertObjectName
			Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
				mvarObjectType = ObjectTypeEnum.View
				mvarViewName = mvarObjectName
				mvarViewLibrary = mvarObjectLibrary
			Case "SQLRPT"
				mvarObjectType = ObjectTypeEnum.HostReport
				mvarReportName = mvarObjectName
				mvarReportLibrary = mvarObjectLibrary
			Case "SQLRPTC"
				mvarObjectType = ObjectTypeEnum.ClientReport
				mvarReportName = mvarObjectName
				mvarReportLibrary = mvarObjectLibrary
			Case "SQLTBLV"
				mvarObjectType = ObjectTypeEnum.table
				mvarTableName = mvarObjectName
				mvarTableLibrary = mvarObjectLibrary
			Case "SQLTBLC"
				mvarObjectType = ObjectTypeEnum.ClientTable
				mvarTableName = mvarObjectName
				mvarTableLibrary = mvarObjectLibrary
			Case "SQLSCRIPT", "SQLSCRIPTP"
				mvarObjectType = ObjectTypeEnum.script
				mvarScriptName = mvarObjectName
				mvarScriptLibrary = mvarObjectLibrary
				mvarScriptView = False
            Case "SQLSCRV", "SQLSCRVP"
                mvarObjectType = ObjectTypeEnum.script
				mvarScriptName = mvarObjectName
				mvarScriptLibrary = mvarObjectLibrary
				mvarScriptView = True
			Case "SQLAPP"
				mvarObjectType = ObjectTypeEnum.Application
				mvarAppName = mvarObjectName
				mvarAppLibrary = mvarObjectLibrary
			Case "SQLDASH"
				mvarObjectType = ObjectTypeEnum.Dashboard
		End Select

		' Text is decoded only when its first byte is non-zero; null characters become spaces and
		' are then trimmed from the right.
		If ObjectData(10) > 0 Then
			mvarObjectText = Replace(SQConnection.ConvertEBCDICarray(ObjectData, 10, 50), vbNullChar, " ") & ""
			mvarObjectText = RTrim(mvarObjectText)
		End If

		LoadExtendedText()

		' This runs after LoadExtendedText, so each type-specific text field gets mvarObjectText
		' as it stands after that call.
		Select Case ConvertObjectName
			Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
				mvarViewText = mvarObjectText
			Case "SQLRPT"
				mvarReportText = mvarObjectText
			Case "SQLRPTC"
				mvarReportText = mvarObjectText
			Case "SQLTBLV"
				mvarTableText = mvarObjectText
			Case "SQLTBLC"
				mvarTableText = mvarObjectText
			Case "SQLSCRIPT", "SQLSCRIPTP", "SQLSCRV", "SQLSCRVP"
				mvarScriptText = mvarObjectText
			Case "SQLAPP"
			Case "SQLDASH"
		End Select

	End Sub

	Public Sub ResetTableResult()
		DescribeTableResult()
	End Sub
	
	
	''' <summary>
	''' Always replaces mvarTableResultColumns and mvarTableResultSequence with new empty objects
	''' first. If CreateTable fails, the method exits and leaves them empty.
	''' </summary>
	Private Sub DescribeTableResult()
		
		Dim TableName As New Compatibility.VB6.FixedLengthString(10)
		Dim TableLibrary As String
		Dim JoinLibrary As String
		
		mvarTableResultColumns = New SEQUELcolumns
		mvarTableResultSequence = New VB.Collection
		
		If mvarTableCommands Is Nothing Then
			TableName.Value = mvarTableName
			TableLibrary = mvarTableLibrary
		Else
			' The temporary name is "SQLE" plus the whole seconds since midnight; a Timer of
			' 45296.7 gives "SQLE45296". The fixed-length string pads or truncates the name to 10
			' characters.
			TableName.Value = "SQLE" & Int(VB.DateAndTime.Timer)
			TableLibrary = "QTEMP"
			If Not CreateTable(TableLibrary, TableName.Value, JoinLibrary) Then Exit Sub
		End If
		
		' The statement is assembled against the chosen table only when SQL execution is requested
		' or variables exist. Describe then fills the two new result objects.
		If RunUsingSQL Or SEQUELvariables.count > 0 Then
			AssembleSQL(TableName.Value, True, "")
		End If
		
		Describe(TableLibrary, TableName.Value, "SQLTBLV", mvarTableResultColumns, mvarTableResultSequence)
		
	End Sub
	
    ''' <summary>
    ''' For any object that is not a script, this loads the definition first and reformats it when
    ''' the first clause start is still 0. An empty mvarSQLstmt returns "" even if a formatted text
    ''' is stored.
    ''' </summary>
    Public ReadOnly Property sqlStmtFormatted(Optional ByVal RTB As Object = Nothing) As String
        Get
            If ObjectReturnType <> ObjectTypeEnum.script Then
                GetObjectDef(False)
                If mvarSQLclStart(0) = 0 Then SqlStmtReFmt()
            End If
            If Len(mvarSQLstmt) = 0 Then sqlStmtFormatted = "" Else sqlStmtFormatted = mvarSQLstmtFormatted
        End Get
    End Property

    Public ReadOnly Property sqlStmtMerged() As String
        Get
            sqlStmtMerged = MergeString(sqlStmt, True, False)
        End Get
    End Property

	Public ReadOnly Property sqlStmtSize() As Short
		Get
			' The size is measured after CompressExpression, not on the raw statement text.
			sqlStmtSize = Len(CompressExpression(mvarSQLstmt))
		End Get
	End Property

	Public ReadOnly Property sqlStmtVariables() As String()
		Get
			' On Error Resume Next suppresses any error raised in this getter. When safeUbound
			' reports 0, the array is re-dimensioned to a single element before the caller gets a
			' copy from VB6.CopyArray.
			Err.Clear()
			On Error Resume Next
			If safeUbound(mvarSQLstmtVariables) = 0 Then
				ReDim mvarSQLstmtVariables(0)
			End If
            sqlStmtVariables = VB6.CopyArray(mvarSQLstmtVariables)
		End Get
	End Property

	''' <summary>
	''' DescribeTableResult reads this flag to decide whether to assemble SQL before describing the
	''' table.
	''' </summary>
	Public Property RunUsingSQL() As Boolean
		Get
			RunUsingSQL = mvarRunUsingSQL
		End Get
		Set(ByVal Value As Boolean)
			mvarRunUsingSQL = Value
		End Set
	End Property

	Public Property MaxRecords() As Integer
		Get
			MaxRecords = mvarMaxRecords
		End Get
		Set(ByVal Value As Integer)
			mvarMaxRecords = Value
		End Set
	End Property

	''' <summary>
	''' Returns format codes for the current object type. For tables and views, the host list is
	''' widened by two, and "*PDF" and "*RTF" are inserted just before the "*HTML" entry.
	''' </summary>
	Public ReadOnly Property GetPCFormatNames() As String()
		Get
			Dim ITR As Short
            Dim retval() As String
			Select Case ObjectReturnType
                Case ObjectTypeEnum.HostReport
                    ReDim retval(3)
                    retval(0) = "*RTF"
                    retval(1) = "*TEXT"
                    retval(2) = "*HTML"
                    retval(3) = "*PDF"
                Case ObjectTypeEnum.ClientReport
                    ReDim retval(5)
                    retval(0) = "*RTF"
                    retval(1) = "*TEXT"
                    retval(2) = "*HTML"
                    retval(3) = "*PDF"
                    retval(4) = "*XLS"
                    retval(5) = "*RPT"
                Case ObjectTypeEnum.table, ObjectTypeEnum.View
                    retval = VB6.CopyArray(SQConnection.GetPCFormatNames)
                    ReDim Preserve retval(UBound(retval) + 2)
                    ' Entries are shifted two places toward the end until "*HTML" has moved. For
                    ' example, [A, *HTML, B] grows to five slots, B goes to 4, *HTML goes to 3 and
                    ' the loop exits with ITR 3. The result is [A, *PDF, *RTF, *HTML, B]. The loop
                    ' relies on the host list containing an entry that starts with *HTML.
                    For ITR = UBound(retval) To 1 Step -1
                        retval(ITR) = retval(ITR - 2)
                        If Left(retval(ITR), 5) = "*HTML" Then Exit For
                    Next
                    retval(ITR - 1) = "*RTF"
                    retval(ITR - 2) = "*PDF"
                Case ObjectTypeEnum.ClientTable
                    ReDim retval(2)
                    retval(0) = "*HTML"
                    retval(1) = "*XLS"
                    retval(2) = "*VPC"
            End Select
            GetPCFormatNames = VB6.CopyArray(retval)
        End Get
	End Property

	''' <summary>
	''' Mirrors GetPCFormatNames entry for entry, with the same insertion before the entry that
	''' starts with "HTML". Keeping both lists in the same order is what lets ASoutFileTypeExt pair
	''' a name with its description by index.
	''' </summary>
	Public ReadOnly Property GetPCFormatDesc() As String()
		Get
			Dim ITR As Short
            Dim retval() As String
			Select Case ObjectReturnType
                Case ObjectTypeEnum.HostReport
                    ReDim retval(3)
                    retval(0) = "Rich text (*.rtf)"
                    retval(1) = "Text only (*.txt)"
                    retval(2) = "HTML (*.htm)"
                    retval(3) = "Adobe PDF (*.pdf)"
                Case ObjectTypeEnum.ClientReport
                    ReDim retval(5)
                    retval(0) = "Rich text (*.rtf)"
                    retval(1) = "Text only (*.txt)"
                    retval(2) = "HTML (*.htm)"
                    retval(3) = "Adobe PDF (*.pdf)"
                    retval(4) = "Excel XLS (*.xls)"
                    retval(5) = "Crystal Report (*.rpt)"
                Case ObjectTypeEnum.table, ObjectTypeEnum.View
                    retval = VB6.CopyArray(SQConnection.GetPCFormatDesc)
                    ReDim Preserve retval(UBound(retval) + 2)
                    For ITR = UBound(retval) To 1 Step -1
                        retval(ITR) = retval(ITR - 2)
                        If Left(retval(ITR), 4) = "HTML" Then Exit For
                    Next
                    retval(ITR - 1) = "Rich text (*.rtf)"
                    retval(ITR - 2) = "Adobe PDF (*.pdf)"
                Case ObjectTypeEnum.ClientTable
                    ReDim retval(2)
                    retval(0) = "HTML (*.htm)"
                    retval(1) = "Excel XLS (*.xls)"
                    retval(2) = "Client Table (*.vpc)"
            End Select
            GetPCFormatDesc = VB6.CopyArray(retval)
        End Get
	End Property

	''' <summary>
	''' The AS-prefixed accessors store values as given, apart from three: ASoutFileTypeStr filters
	''' its input, and ASoutFormatName and ASoutJobDescription pass theirs through Ucase400.
	''' </summary>
	Public Property ASprintSummary() As Boolean
		Get
			ASprintSummary = mvarASprintSummary
		End Get
		Set(ByVal Value As Boolean)
			mvarASprintSummary = Value
		End Set
	End Property

	Public Property ASprintOverflowLine() As Short
		Get
			ASprintOverflowLine = mvarASprintOverflowLine
		End Get
		Set(ByVal Value As Short)
			mvarASprintOverflowLine = Value
		End Set
	End Property

	Public Property ASprintPagewidth() As Short
		Get
			ASprintPagewidth = mvarAsprintPagewidth
		End Get
		Set(ByVal Value As Short)
			mvarAsprintPagewidth = Value
		End Set
	End Property

	Public Property ASprintPageLength() As Short
		Get
			ASprintPageLength = mvarAsprintPageLength
		End Get
		Set(ByVal Value As Short)
			mvarAsprintPageLength = Value
		End Set
	End Property

	Public Property ASprintChrsPerInch() As Short
		Get
			ASprintChrsPerInch = mvarASprintChrsPerInch
		End Get
		Set(ByVal Value As Short)
			mvarASprintChrsPerInch = Value
		End Set
	End Property

	Public Property ASprintLinesPerInch() As Short
		Get
			ASprintLinesPerInch = mvarASprintLinesPerInch
		End Get
		Set(ByVal Value As Short)
			mvarASprintLinesPerInch = Value
		End Set
	End Property

	Public Property ASoutQueue() As String
		Get
			ASoutQueue = mvarASoutQueue
		End Get
		Set(ByVal Value As String)
			mvarASoutQueue = Value
		End Set
	End Property

	Public Property ASoutLibraryName() As String
		Get
			ASoutLibraryName = mvarASoutLibraryName
		End Get
		Set(ByVal Value As String)
			mvarASoutLibraryName = Value
		End Set
	End Property
	Public Property ASoutSchemaName() As String
		Get
			ASoutSchemaName = mvarASoutSchemaName
		End Get
		Set(ByVal Value As String)
			mvarASoutSchemaName = Value
		End Set
	End Property
	Public Property ASoutTableName() As String
		Get
			ASoutTableName = mvarASoutTableName
		End Get
		Set(ByVal Value As String)
			mvarASoutTableName = Value
		End Set
	End Property

	Public Property ASoutDatabase() As String
		Get
			ASoutDatabase = mvarASoutDatabase
		End Get
		Set(ByVal Value As String)
			mvarASoutDatabase = Value
		End Set
	End Property

	Public Property ASoutKeyCount() As String
		Get
			ASoutKeyCount = mvarASoutKeyCount
		End Get
		Set(ByVal Value As String)
			mvarASoutKeyCount = Value
		End Set
	End Property

	Public Property ASoutFileName() As String
		Get
			ASoutFileName = mvarASoutFileName
		End Get
		Set(ByVal Value As String)
			mvarASoutFileName = Value
		End Set
	End Property

	Public Property ASoutFileTypeStr() As String
		Get
			ASoutFileTypeStr = mvarASoutFileType
		End Get
		Set(ByVal Value As String)
			' A value is stored only if, after Trim and Ucase400, it equals one of the current
			' object type's format names. Otherwise the previous file type is kept.
			Dim iCtl As Short
            Dim PrevMSG As String = Ucase400(Trim(Value))
            Dim FileTypeArray() As String = VB6.CopyArray(GetPCFormatNames)
            Dim uFileLimit As Short = UBound(FileTypeArray)
            For iCtl = 0 To uFileLimit
                If PrevMSG = FileTypeArray(iCtl) Then
                    mvarASoutFileType = FileTypeArray(iCtl)
                    Exit For
                End If
            Next iCtl
		End Set
	End Property
    ''' <summary>
    ''' Finds the stored format name and takes the extension from the "(*.ext)" part of the
    ''' description at the same index.
    ''' </summary>
    Public ReadOnly Property ASoutFileTypeExt() As String
        Get
            Dim ITR As Short
            Dim ThisMsg As String
            Dim locFileTypeDesc() As String = VB6.CopyArray(GetPCFormatDesc)
            Dim locFileTypeName() As String = VB6.CopyArray(GetPCFormatNames)
            For ITR = 0 To UBound(locFileTypeName)
                If mvarASoutFileType = locFileTypeName(ITR) Then
                    ThisMsg = locFileTypeDesc(ITR)
                    ' ITR points at the dot. For "Adobe PDF (*.pdf)", InStr returns 10, so ITR is
                    ' 13 and ETR is 17, giving a difference of 4 and the result ".PDF". If " (*."
                    ' is absent, ITR becomes 3 and fails the ITR > 4 test. Reusing the loop
                    ' counter here is harmless only because Exit For follows.
                    ITR = InStr(ThisMsg, " (*.") + 3
                    Dim ETR As Short = InStr(ITR, ThisMsg, ")")
                    ' A four-character format name expects a three-letter extension and any other
                    ' length accepts three or four letters. A mismatch yields ".TXT". If no format name
                    ' matches, nothing is assigned.
                    If Len(mvarASoutFileType) = 4 Then
                        If ITR > 4 And ETR - ITR = 4 Then
                            ASoutFileTypeExt = UCase(Mid(ThisMsg, ITR, 4))
                        Else
                            ASoutFileTypeExt = ".TXT"
                        End If
                    Else
                        If ITR > 4 And (ETR - ITR = 4 Or ETR - ITR = 5) Then
                            ASoutFileTypeExt = UCase(Mid(ThisMsg, ITR, ETR - ITR))
                        Else
                            ASoutFileTypeExt = ".TXT"
                        End If
                    End If
                    Exit For
                End If
            Next
        End Get
    End Property

	Public Property ASoutFileDescription() As String
		Get
			ASoutFileDescription = mvarASoutFileDescription
		End Get
		Set(ByVal Value As String)
			mvarASoutFileDescription = Value
		End Set
	End Property

	Public Property ASoutAllowNullFields() As Boolean
		Get
			ASoutAllowNullFields = mvarASoutAllowNullFields
		End Get
		Set(ByVal Value As Boolean)
			mvarASoutAllowNullFields = Value
		End Set
	End Property

	Public Property ASoutReplaceTable() As Boolean
		Get
			ASoutReplaceTable = mvarASoutReplaceTable
		End Get
		Set(ByVal Value As Boolean)
			mvarASoutReplaceTable = Value
		End Set
	End Property

	Public Property ASoutReplaceRecords() As Boolean
		Get
			ASoutReplaceRecords = mvarASoutReplaceRecords
		End Get
		Set(ByVal Value As Boolean)
			mvarASoutReplaceRecords = Value
		End Set
	End Property

	Public Property ASoutFormatName() As String
		Get
			ASoutFormatName = mvarASoutFormatName
		End Get
		Set(ByVal Value As String)
			mvarASoutFormatName = Ucase400(Value)
		End Set
	End Property
	Public Property ASoutMemberName() As String
		Get
			ASoutMemberName = mvarASoutMemberName
		End Get
		Set(ByVal Value As String)
			mvarASoutMemberName = Value
		End Set
	End Property

	''' <summary>
	''' An empty stored value reads back as "*USRPRF"; values set here are stored after Ucase400.
	''' </summary>
	Public Property ASoutJobDescription() As String
		Get
			If mvarASoutJobDescription <> "" Then
				ASoutJobDescription = mvarASoutJobDescription
			Else
				ASoutJobDescription = "*USRPRF"
			End If
		End Get
		Set(ByVal Value As String)
			mvarASoutJobDescription = Ucase400(Value)
		End Set
	End Property

	Public Property ASoutFolder() As String
		Get
			ASoutFolder = mvarASoutFolder
		End Get
		Set(ByVal Value As String)
			mvarASoutFolder = Value
		End Set
	End Property
	
	Public Property EmailMessage() As String
		Get
			EmailMessage = mvarEmailMessage
		End Get
		Set(ByVal Value As String)
			mvarEmailMessage = Value
		End Set
	End Property

	Public Property EmailSubject() As String
		Get
			EmailSubject = mvarEmailSubject
		End Get
		Set(ByVal Value As String)
			mvarEmailSubject = Value
		End Set
	End Property

	Public Property EmailFileName() As String
		Get
			EmailFileName = mvarEmailFileName
		End Get
		Set(ByVal Value As String)
			mvarEmailFileName = Value
		End Set
	End Property

	Public Property EmailBCC() As String
		Get
			EmailBCC = mvarEmailBCC
		End Get
		Set(ByVal Value As String)
			mvarEmailBCC = Value
		End Set
	End Property

	Public Property EmailCC() As String
		Get
			EmailCC = mvarEmailCC
		End Get
		Set(ByVal Value As String)
			mvarEmailCC = Value
		End Set
	End Property

	Public Property EmailAddress() As String
		Get
			EmailAddress = mvarEmailAddress
		End Get
		Set(ByVal Value As String)
			mvarEmailAddress = Value
		End Set
	End Property

	Public Property ObjectAction() As ObjectActionEnum
		Get
			ObjectAction = mvarObjectAction
		End Get
		Set(ByVal Value As ObjectActionEnum)
			mvarObjectAction = Value
		End Set
	End Property

	''' <summary>
	''' Read-only from outside; mvarQueryTime is set elsewhere in the class.
	''' </summary>
	Public ReadOnly Property QueryTime() As Integer
		Get
			QueryTime = mvarQueryTime
		End Get
	End Property
End Class
