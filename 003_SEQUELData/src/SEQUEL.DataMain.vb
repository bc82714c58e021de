' Loads metadata for a remote object through SQConnection by sending fixed-width commands to a
' called program and then reading keyed records until a read comes back empty, decoding each
' record from EBCDIC at fixed offsets into columns, options, SQL text, remarks and table
' dimensions. Keys are built from shared state: "V" plus mvarMrkValue for column, option, SQL and
' remark records, and mvarTableName padded to 10 for table records. GetOptsAndCols must call the
' program before it reads columns and options. LoadTable likewise calls DSNTABLE before its Parse
' steps, and ParseTblDef runs first because it may replace a *LIBL library.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class SEQUELobject
	Inherits System.MarshalByRefObject
	'    local variable(s) to hold property value(s)
	
	'    local variable(s) to hold property value(s)
	
	Protected Sub Describe(ByRef sLibrary As String, ByRef sObject As String, ByRef sType As String, ByRef ColumnCollection As SEQUELcolumns, Optional ByRef OrderCollection As Collection = Nothing) 'introduced to reduce LoadTables
		
		' Fixed-length strings pad or truncate each name to exactly 10 characters, so every field
		' of the command sits at a fixed position.
		Dim objPad As New VB6.FixedLengthString(10)
		Dim libPad As New VB6.FixedLengthString(10)
		Dim typPad As New VB6.FixedLengthString(10)
		
		Dim sCommand As String
		Dim Temp() As Byte
		
		ReDim Temp(SQConnection.DQDataLength)
		
		' If any argument is blank after trimming, the method returns without calling the program
		' and leaves ColumnCollection unchanged.
		If LenB(Trim(sLibrary)) = 0 Or LenB(Trim(sObject)) = 0 Or LenB(Trim(sType)) = 0 Then
			Exit Sub
		End If
		
		libPad.Value = sLibrary
		objPad.Value = sObject
		typPad.Value = sType
		
		' The command is "DESCRIBE" plus two spaces, followed by three 10-character fields, e.g.
		' library "QGPL" becomes "QGPL" followed by six spaces.
		sCommand = "DESCRIBE  " & libPad.Value & objPad.Value & typPad.Value
		
		With SQConnection
			.PgmParm = sCommand
			.CallPgm("Missing")
		End With
		
		' For type SQLTBLV the results are read under SQLEXEC, padded to 10, instead of under the
		' object name.
		If sType = "SQLTBLV" Then objPad.Value = "SQLEXEC   "
		
		Call DescribeMsgParse(objPad.Value, ColumnCollection, OrderCollection)
		
	End Sub
	
	''' <summary>
	''' Reads FIELD records for the object, one column per record, into ColumnCollection. If a
	''' collection is passed it then reads ORDER records, and for versions before 11.18.000000 it
	''' overlays clause overrides through GetColOvr.
	''' </summary>
	Private Sub DescribeMsgParse(ByRef sObject As String, ByRef ColumnCollection As SEQUELcolumns, Optional ByRef OrderCollection As Collection = Nothing) 'moved code from inside Describe
		
		Dim sCmt As String
		Dim sCommand As String
		Dim FieldStruct() As Byte
		Dim wordLen As Integer
		Dim returnCount As Integer
		ReDim FieldStruct(SQConnection.DQDataLength)
		
		With SQConnection
			' Key is the object name cut or padded to 10 plus "FIELD ", e.g. "V123" gives "V123
			' FIELD ".
			sCommand = Left(sObject & Space(10), 10) & "FIELD "
			' This first read primes the loop; returnCount is the record's byte count, and zero
			' ends the loop, so the read at its bottom must stay last.
			Call .DQSndRcvBin("R", sCommand, FieldStruct, returnCount, False)
			Dim sCol As String
			Dim oCol As SEQUELcolumn
			Dim sTmp As String
			While (returnCount > 0)
				' Bytes 0-9 hold the column name and bytes 10-19 the alternate name.
				sCol = RTrim(.ConvertEBCDICarray(FieldStruct, 0, 10))
				sTmp = RTrim(.ConvertEBCDICarray(FieldStruct, 10, 10))
				' With no alternate name and a DataBase other than *SEQUEL, a duplicate name is
				' renamed to its first 7 characters plus "_" plus a two-digit counter, and the
				' first free one wins. For example, a second CUSTOMERNO becomes CUSTOME_01 and a
				' third becomes CUSTOME_02. The new name is left in sTmp, so it is also stored as
				' the alternate name.
				If sTmp = "" Then
					If DataBase <> "*SEQUEL" Then
						' Check for a column called name of the alternated versions of the column,
						' if it exists, generate another alternate that is also non-duplicate.
						If ColumnCollection.Exists(sCol) Then
							For i As Integer = 1 To 99
								sTmp = Trim(Left(sCol & Space(10), 7)) & "_" & Format(i, "0#")
								If Not ColumnCollection.Exists(sTmp) Then
									sCol = sTmp
									Exit For
								End If
							Next
						End If
					End If
				Else
					' An alternate name, when present, becomes the collection key instead of the
					' column name.
					sCol = sTmp 'Changed repalces with alt-name if defined
				End If
				oCol = ColumnCollection.Add(sCol)
				oCol.ColumnAltName = sTmp
				oCol.ColumnFile = RTrim(.ConvertEBCDICarray(FieldStruct, 20, 10))
				' The 5-character type text is converted to a number before the addition, e.g.
				' "00003" yields type 4.
				oCol.ColumnType = .ConvertEBCDICarray(FieldStruct, 40, 5) + 1 ' <== +1
				' Length is at bytes 35-39 and data length at 45-49. Precision at 50-51 is
				' assigned only when it is not two blanks, so a blank precision keeps the column's
				' existing value.
				oCol.ColumnLength = Trim(.ConvertEBCDICarray(FieldStruct, 35, 5))
				oCol.ColumnDataLength = .ConvertEBCDICarray(FieldStruct, 45, 5)
				sCmt = .ConvertEBCDICarray(FieldStruct, 50, 2)
				If sCmt <> "  " Then oCol.ColumnDataPrecision = sCmt
				oCol.ColumnEditCode = .ConvertEBCDICarray(FieldStruct, 52, 1)
				oCol.ColumnEditCurSym = .ConvertEBCDICarray(FieldStruct, 53, 1)
				'If the returnCount is large enough then get a potentially longer edit word
				If returnCount = 618 Then
					oCol.ColumnEditWord = Trim(.ConvertEBCDICarray(FieldStruct, 54, 32))
				Else
					wordLen = CInt(.ConvertEBCDICarray(FieldStruct, 54, 5)) 'else use the old data
					oCol.ColumnEditWord = .ConvertEBCDICarray(FieldStruct, 618, wordLen)
				End If
				' Each heading is 20 characters at 88, 108 and 128, followed by CCSID, text,
				' alias, UDT name and a 256-byte default ending at 616.
				oCol.ColumnHeading1 = Trim(.ConvertEBCDICarray(FieldStruct, 88, 20))
				oCol.ColumnHeading2 = Trim(.ConvertEBCDICarray(FieldStruct, 108, 20))
				oCol.ColumnHeading3 = Trim(.ConvertEBCDICarray(FieldStruct, 128, 20))
				oCol.ColumnCCSID = CInt(.ConvertEBCDICarray(FieldStruct, 148, 5))
				oCol.ColumnText = RTrim(.ConvertEBCDICarray(FieldStruct, 153, 50))
				oCol.ColumnAlias = RTrim(.ConvertEBCDICarray(FieldStruct, 203, 30))
				oCol.ColumnTypeUDT = RTrim(.ConvertEBCDICarray(FieldStruct, 233, 128))
				oCol.ColumnDefault = RTrim(.ConvertEBCDICarray(FieldStruct, 361, 256))
				'If the returnCount is large enough then get ColumnIOAttribute data
				If returnCount > 617 Then
					' The IO attribute byte at 617 exists only in records longer than 617 bytes;
					' shorter records default to input.
					oCol.ColumnIOAttribute = .ConvertEBCDICarray(FieldStruct, 617, 1)
				Else
					oCol.ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_INPUT
				End If
				Call .DQSndRcvBin("R", sCommand, FieldStruct, returnCount, False)
			End While
			
			' ORDER records are read only when the caller passes a collection. The key is sObject
			' as given, unpadded, plus "ORDER ". Each record is cut to 12 characters.
			If Not OrderCollection Is Nothing Then
				sCommand = sObject & "ORDER "
				Call .DQSndRcv("R", sCommand, sCmt, False)
				While (LenB(sCmt) > 0)
					OrderCollection.Add(Left(sCmt, 12))
					Call .DQSndRcv("R", sCommand, sCmt, False)
				End While
			End If
		End With
		
		' call GetColOvr (with code above, this may not be needed anymore)
		If (SQConnection.SEQUELVersion < "11.18.000000") Then
			' Versions are compared as strings, so the zero-padded form of both sides decides the
			' order.
			If Me.Syntax <> "*SEQUEL" Then
				GetColOvr()
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Runs DSPDATA for the table, or for the view when no table name is set. It then parses
	''' columns under "V" plus the mark value, rebuilds them through GetCols on versions before
	''' 08.04.000000, and finally loads options.
	''' </summary>
	Private Sub GetOptsAndCols()
        Dim OptionBaton As String
		Dim QualName As String
		Dim SpecialTrace As String
		
		With SQConnection
			
			Call OverrideOptionFile()
			
            ' The table name wins; the view name is used only when the table name is empty.
            QualName = If(LenB(mvarTableName) > 0, mvarTableName, mvarViewName)
			
			OptionBaton = "DSPDATA   " & mvarODPMrk & " O" & QtdName(QualName) & "9999"
			
			SpecialTrace = String.Format("SEQUELobject_GetOptsAndCols: {0}", OptionBaton)
			Call DebugPrint(SpecialTrace, True)
			
			.PgmParm = OptionBaton
			Call .CallPgm("Missing")
			OptionBaton = .GetPgmParm(64)
			
			mvarSEQUELcolumns = New SEQUELcolumns()
			' No order collection is passed, so no ORDER records are read here.
			Call DescribeMsgParse("V" & mvarMrkValue, mvarSEQUELcolumns)
			
			' GetCols replaces mvarSEQUELcolumns with a new collection, discarding the columns
			' parsed just above.
			If .SEQUELVersion < "08.04.000000" Then
				GetCols()
				SpecialTrace = "SEQUELobject_GetOptsAndCols: after GetCols"
				
				Call DebugPrint(SpecialTrace, True)
			End If
			
			GetOpts()
			SpecialTrace = "SEQUELobject_GetOptsAndCols: after GetOpts"
			
			Call DebugPrint(SpecialTrace, True)
			
        End With
		
	End Sub
	
	''' <summary>
	''' Walks the SELECT clauses as tab-separated fields and overlays length, headings, format and
	''' default onto columns by position. Any runtime error jumps to the handler, which logs it and
	''' skips the remaining clauses; columns already updated keep their changes.
	''' </summary>
	Private Sub GetColOvr() 'GetColOvr -- set column format overrides
		
		'-- Get column format overrides from the data file related to
		'   the object parsed (not the file)
		If SQConnection.SEQUELVersion >= "11.18.000000" Then
			Exit Sub
		End If
		
		On Error GoTo GetColOvrErr
		
		Dim Col As SEQUELcolumn
		
		Dim clauses() As String
		Dim clauseCount As Integer
		Dim idx As Integer
		Dim fields As Object
		Dim length, clauseHeading1, clauseHeading2, clauseHeading3 As String
		Dim clauseFormat, clauseDefault As String
		
		'-- Parse the collection of default clause statements
		clauses = SQLclauseArray(SQLClauseType.clSELECT)
		' Only indexes 1 through UBound-1 are visited, so element 0 and the last element are never
		' parsed.
		clauseCount = safeUbound(clauses) - 1
		Dim cIdx As Integer = 0
		' cIdx counts only non-DISTINCT clauses, so the nth such clause updates the nth column,
		' e.g. clauses DISTINCT, A, B map A to column 1 and B to column 2.
		For idx = 1 To clauseCount
			length = ""
			clauseHeading1 = ""
			clauseHeading2 = ""
			clauseHeading3 = ""
			clauseFormat = ""
			clauseDefault = ""
			' Fields used: 2 length, 4-6 headings, 7 format, 8 default; a clause with fewer than
			' nine fields raises an error and ends the loop through the handler.
			fields = Split(clauses(idx), vbTab)
			If String.Compare(fields(0), "DISTINCT", True) = 0 Then
				Continue For
			End If

			cIdx = cIdx + 1
			length = fields(2)
            ' Doubled quote marks collapse to one. Under ParseLocal, headings longer than 2
            ' characters lose their first and last character, e.g. 'Name' becomes Name.
            clauseHeading1 = fields(4).ToString.Replace("""""", """")
            clauseHeading2 = fields(5).ToString.Replace("""""", """")
            clauseHeading3 = fields(6).ToString.Replace("""""", """")
            If (ParseLocal) Then
                If (Len(clauseHeading1) > 2) Then
                    clauseHeading1 = Mid(clauseHeading1, 2, Len(clauseHeading1) - 2)
                End If
                If (Len(clauseHeading2) > 2) Then
                    clauseHeading2 = Mid(clauseHeading2, 2, Len(clauseHeading2) - 2)
                End If
                If (Len(clauseHeading3) > 2) Then
                    clauseHeading3 = Mid(clauseHeading3, 2, Len(clauseHeading3) - 2)
                End If
            End If
            clauseFormat = fields(7)
			clauseDefault = fields(8)
			
			'-- Save any non-default column definitions
            If Len(clauseFormat) = 3 And Left(clauseFormat, 1) <> """" Then
                ' A 3-character format that does not start with a double quote keeps only its
                ' outer characters, e.g. ABC becomes AC.
                clauseFormat = Left(clauseFormat, 1) & Right(clauseFormat, 1)
            End If
			Col = Me.SEQUELcolumns.Item(cIdx, True)
			' An empty length leaves the column's length alone. The three headings are replaced
			' together whenever any one is non-empty, so a blank heading can overwrite an existing
			' one.
			If LenB(length) > 0 Then
				Col.ColumnLength = length
			End If
			Dim tmpstr As String = clauseHeading1 & clauseHeading2 & clauseHeading3
			If LenB(tmpstr) > 0 Then
				Col.ColumnHeading1 = clauseHeading1
				Col.ColumnHeading2 = clauseHeading2
				Col.ColumnHeading3 = clauseHeading3
			End If
			If LenB(clauseFormat) > 0 Then
                ' Quoted formats become the edit word, 2-character formats split into edit code
                ' and currency symbol, and any other format becomes the edit code with the symbol
                ' cleared.
                If Left(clauseFormat, 1) = "'" Or Left(clauseFormat, 1) = """" Then
                    Col.ColumnEditWord = clauseFormat
                Else
                    If Len(clauseFormat) = 2 Then
                        Col.ColumnEditCurSym = Right(clauseFormat, 1)
                        Col.ColumnEditCode = Left(clauseFormat, 1)
                    Else
                        ' there had to be a reason we used to do ColumnEditWord instead of ColumnEditCode
                        ' but in this code now the check is the same either way; this happens in DisplayData.dorecalc
                        ' and EditPop is currently stuffing the format code here and wherever it puts the editword
                        Col.ColumnEditCode = clauseFormat
                        Col.ColumnEditCurSym = ""
                    End If
                End If
            End If
			' The default is always overwritten, even with an empty string.
			Col.ColumnDefault = clauseDefault
		Next 'clause
		
		Exit Sub
GetColOvrErr: 
		Call DebugPrint(String.Format("SEQUELobject_GetColOvr error: {0} {1}", Err.Number, Err.Description), True)
		
	End Sub
	
	''' <summary>
	''' FLDNAM text is cut into 10-character names, padding kept, e.g. a 30-character buffer gives
	''' columns at positions 1, 11 and 21. FLDTYP bytes give one type per 2-byte entry, assigned to
	''' the columns in order.
	''' </summary>
	Private Sub GetCols()
		
		Dim OptionBaton As String
		Dim Buffer As String
		Dim BatonLen As Short
		Dim idx As Short
		Dim colType As Short
		Dim Temp() As Byte
		ReDim Temp(SQConnection.DQDataLength)
		
		With SQConnection
			mvarSEQUELcolumns = New SEQUELcolumns
			OptionBaton = "V" & mvarMrkValue & "FLDNAM"
			Call .DQSndRcv("R", OptionBaton, Buffer, False)
			BatonLen = Len(Buffer)
			For idx = 1 To BatonLen Step 10
				mvarSEQUELcolumns.Add((Mid$(Buffer, (idx), 10)))
			Next 'idx
			
			OptionBaton = "V" & mvarMrkValue & "FLDTYP"
			BatonLen = .DQDataReadBinAPI(OptionBaton, Temp, False)
			If BatonLen > 0 Then
				' A binary read of zero or less bytes leaves every type unset; each entry's first
				' byte goes through toASCII6 plus one.
				For idx = 0 To BatonLen - 1 Step 2
					colType = colType + 1
					mvarSEQUELcolumns.Item(colType, False).ColumnType = toASCII6(Temp(idx)) + 1
				Next idx
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Builds a new options collection tied to this object's ID and system. One option is added per
	''' OPTION record until a read returns zero bytes.
	''' </summary>
	Private Sub GetOpts()
		Dim FileRecord(SQConnection.DQDataLength) As Byte 'data file rcd
		Dim fileBaton As String 'data file name e.g. Vnnn
		Dim optHdr As String 'option hdr from data file
		Dim optLut As String 'option desc lookup
		Dim optData As String 'option data portion
		Dim optCmtPos As Short
		Dim CcSID As String 'cmd contains sid
		Dim recLen As Integer 'returnCount
		
		mvarSEQUELoptions = New SEQUELoptions
		mvarSEQUELoptions.ParentID = mvarObjectID
		mvarSEQUELoptions.ParentSystem = mvarObjectSystem
		
		With SQConnection
			fileBaton = "V" & mvarMrkValue & "OPTION"
			Call .DQSndRcvBin("R", fileBaton, FileRecord, recLen, False)
			Do While recLen > 0
				' The record ends with a trailer: 50-byte header at recLen-50, lookup byte at
				' recLen-51, 3-character CCSID at recLen-54, and the data before it. For recLen
				' 200 that gives data 0-145, CCSID 146-148, lookup 149 and header 150-199.
				optHdr = Trim(.ConvertEBCDICarray(FileRecord, (recLen - 50), 50))
				optLut = .ConvertEBCDICarray(FileRecord, recLen - 51, 1)
				CcSID = .ConvertEBCDICarray(FileRecord, recLen - 54, 3)
				optData = RTrim(.ConvertEBCDICarray(FileRecord, 0, (recLen - 54)))
				
				If optHdr = "" Then
					'-- Get part between commnets
					optCmtPos = 1
                    Dim fndPos As Short
					Do
						fndPos = InStr(Mid(optData, optCmtPos), "/*")
                        optCmtPos = optCmtPos + fndPos
					Loop Until fndPos = 0
                    optCmtPos = optCmtPos + 1
                    fndPos = InStr(optData, "*/") - optCmtPos

                    If optCmtPos > 2 And fndPos > 0 Then
                        optHdr = Trim(Mid(optData, optCmtPos, fndPos))
                        optData = Trim(Left(optData, optCmtPos - 3))
                    Else
                        optHdr = "Option -- " & CcSID
                    End If
                End If
                mvarSEQUELoptions.Add(optHdr, optData, CcSID, optLut)

                Call .DQSndRcvBin("R", fileBaton, FileRecord, recLen, False)
            Loop
        End With

    End Sub

    ''' <summary>
    ''' Reads the VIEWSQ records into mvarSQLstmt, normalizes the text, and for *SEQUEL syntax with
    ''' a non-inner join type rewrites the first JOIN keyword after FROM. Any exception is logged
    ''' and leaves mvarSQLstmt as far as it got.
    ''' </summary>
    Protected Sub SetSQL()

        Dim SpecialTrace As String
        Dim StmtObjName As String
        Dim StmtClause As String

        Try    'seloffsets
            '-- Read mrkValue's sql record
            StmtObjName = String.Format("V{0}VIEWSQ", mvarMrkValue)
            Call SQConnection.DQSndRcv("R", StmtObjName, StmtClause, False)

            '-- If present then lookup command line and append just in case
            If LenB(StmtClause) > 0 Then
                ' Records are appended until one has a LenB under 2000, which is appended last.
                ' Later records are then read and discarded until an empty one, so the next read
                ' of this key starts fresh.
                mvarSQLstmt = vbNullString
                While (True)
                    mvarSQLstmt = mvarSQLstmt & StmtClause
                    Call SQConnection.DQSndRcv("R", StmtObjName, StmtClause, False)
                    If LenB(StmtClause) < 2000 Then Exit While
                End While
                mvarSQLstmt = mvarSQLstmt & StmtClause
                While (LenB(StmtClause) > 0)
                    Call SQConnection.DQSndRcv("R", StmtObjName, StmtClause, False)
                End While
            End If

            ' If the first read was empty, the previous mvarSQLstmt is kept and still normalized
            ' here.
            mvarSQLstmt = Replace(mvarSQLstmt, highSpace(), "")
            mvarSQLstmt = CompressExpression(mvarSQLstmt)
            ' "SELECT*FROM " is 12 characters, and taking the rest from 12 keeps its trailing
            ' space, e.g. "SELECT*FROM T" becomes "SELECT * FROM T".
            If Left(mvarSQLstmt, 12) = "SELECT*FROM " Then
                mvarSQLstmt = "SELECT * FROM" & Mid$(mvarSQLstmt, 12)
            End If

            If mvarSQLstmt.StartsWith("WITH ", StringComparison.CurrentCultureIgnoreCase) Then
                DisableSyntaxChecking = True
            End If

            mvarSQLstmtFormatted = mvarSQLstmt 'seloffsets
            mvarSQLclStart(0) = 0 'seloffsets

            If Me.Syntax = "*SEQUEL" Then
                If mvarExecJoinType <> ExecJoinTypeEnum.INNERJOIN Then
                    ' change the join type definition at the ObjectType level
                    ' this will not really form a complete sequel statement but will
                    ' allow parsing subsequently to work, will need to eliminate statements
                    ' at clause from the frombaton before handing off to parse
                    ' if Exec datatype needs to operate on a sequel object rather than sql then
                    ' strip and replace here
                    Dim fromCls As Short
                    fromCls = InStr(1, mvarSQLstmt, " FROM ", CompareMethod.Text)
                    If fromCls = 0 Then fromCls = InStr(1, mvarSQLstmt, "FROM", CompareMethod.Text)
                    ' fromCls becomes the first " JOIN " after FROM; when there is none it is 0,
                    ' and the rewrite below is skipped by the fromCls > 5 test.
                    fromCls = InStr(fromCls, mvarSQLstmt, " JOIN ", CompareMethod.Text)
                    Dim justPrecedingJT As Short = fromCls
                    ' Join types other than these two leave SpecialTrace empty, which also skips
                    ' the rewrite.
                    Select Case mvarExecJoinType
                        Case ExecJoinTypeEnum.PARTOUT
                            SpecialTrace = "PARTIAL OUTER JOIN"
                        Case ExecJoinTypeEnum.ONLYDFT
                            SpecialTrace = "ONLY DEFAULT JOIN"
                    End Select
                    If fromCls > 5 And SpecialTrace <> "" Then
                        ' If the JOIN is already preceded by PARTIAL OUTER or ONLY DEFAULT, the
                        ' cut point moves back past those words so they are not repeated.
                        If StrComp(Mid$(mvarSQLstmt, justPrecedingJT - 13, 13), "PARTIAL OUTER", vbTextCompare) = 0 Then
                            justPrecedingJT = justPrecedingJT - 14
                        ElseIf StrComp(Mid$(mvarSQLstmt, fromCls - 12, 12), "ONLY DEFAULT", vbTextCompare) = 0 Then
                            justPrecedingJT = justPrecedingJT - 13
                        End If
                        ' The left part keeps the space before JOIN and the rest resumes at the
                        ' space after it, e.g. "FROM A JOIN B" with PARTOUT becomes "FROM A
                        ' PARTIAL OUTER JOIN B".
                        mvarSQLstmt = CompressExpression(Left(mvarSQLstmt, justPrecedingJT) & SpecialTrace & Mid(mvarSQLstmt, fromCls + 5))
                    End If
                End If
            End If

        Catch eX As Exception
            Dim s As String = "Error in SetSQL "
            Call DebugPrint(s, True)
            s = eX.Message
            Call DebugPrint(s, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appends every REMARK record to mvarObjectRemarks without separators; the field is not
    ''' cleared first, so a second call repeats the text.
    ''' </summary>
    Protected Sub GetRemarks()

        Dim RmkObjName, RmkDescribe As String

        '-- Read remark records until EOF
        RmkObjName = "V" & mvarMrkValue & "REMARK"
        Call SQConnection.DQSndRcv("R", RmkObjName, RmkDescribe, False)
        While (LenB(RmkDescribe) > 0)
            mvarObjectRemarks = mvarObjectRemarks & RmkDescribe
            Call SQConnection.DQSndRcv("R", RmkObjName, RmkDescribe, False)
        End While

    End Sub
	
	''' <summary>
	''' Sets up SQL or view dependencies and attributes, calls DSNTABLE with the padded qualified
	''' name and the 20-character view field, then parses the resulting table records in order.
	''' </summary>
	Public Sub LoadTable()
		
		Dim callString As String
		Dim ViewLibrary As String
		
		'-- Get the library
		'    If a table name has not be specified but a view name has then set the
		'    table name to the object's saved view library information
		If RunUsingSQL Then
			Call AssembleSQL(mvarTableName, True, "")
			' Under RunUsingSQL the view field is 20 blanks; otherwise it is view name plus
			' library, each padded to 10, and SQLEXEC in QTEMP is treated as no view.
			ViewLibrary = Space(20)
		Else
			' View dependencies are looked up only when a table name is known and no view name is.
			If LenB(mvarTableName) > 0 And LenB(mvarViewName) = 0 Then Call GetViewDep()
			ViewLibrary = Left(mvarViewName & Space(10), 10) & Left(mvarViewLibrary & Space(10), 10)
			If ViewLibrary = "SQLEXEC   QTEMP     " Then ViewLibrary = Space(20)
			If Me.SEQUELvariables.count > 0 Then Call AssembleSetVar(mvarTableName)
		End If
		
		Call AssembleAttr(mvarTableName, False)
		
		'-- Describe the table and parse the information
        callString = String.Format("DSNTABLE  {0}{1}", PadQName(mvarTableLibrary, mvarTableName), ViewLibrary)

        With SQConnection
            .PgmParm = callString
            .CallPgm("Missing")
            callString = .PgmReturn
        End With
		
		Call ParseTblDef()
		Call ParseTblDim()
		Call ParseTblCol()
		Call ParseTblCat()
		
	End Sub
	
	''' <summary>
	''' Reads the TBLDEF record; bytes 0-9 and 10-19 hold a name and a library. Bytes 48 and 50-54
	''' give the pool count and key count.
	''' </summary>
	Private Sub ParseTblDef()
		
		Dim Temp() As Byte
		Dim TempVal As String
		Dim callString As String
		Dim dataLen As Integer
		ReDim Temp(SQConnection.DQDataLength)
		
		With SQConnection
			'-- Get the TblDef data
			callString = Left(mvarTableName & Space(10), 10) & "TBLDEF"
			dataLen = .DQDataReadBinAPI(callString, Temp, False)
			
			'-- If the target library is *libl then get the real library from the session assoc.
			If mvarTableLibrary = "*LIBL" AndAlso dataLen > 0 Then
				TempVal = Trim(.ConvertEBCDICarray(Temp, 0, 10))
				If TempVal <> "SQLEXEC" Then
					mvarTableLibL = True
					mvarTableLibrary = Trim(.ConvertEBCDICarray(Temp, 10, 10))
				End If
			End If
			
			If dataLen > 0 Then
				
				'-- Get the key and pool counts
				mvarTablePoolCount = toASCII6(Temp(48))
				mvarTableKeyCount = .ConvertEBCDICarray(Temp, 50, 5)
				
			End If
			
		End With
	End Sub
	
	''' <summary>
	''' Reads TBLDEF as text, using 1-based positions: the key count is at 51-55, matching binary
	''' offset 50, and the pool count is at 56-60.
	''' </summary>
	Private Sub ParseTblDefADO()
		Dim callString As String
		Dim TempRet As String
		
		callString = Left(mvarTableName & Space(10), 10) & "TBLDEF"
		Call SQConnection.DQSndRcv("R", callString, TempRet, False)
		
		If LenB(TempRet) > 0 Then
			mvarTableKeyCount = Mid(TempRet, 51, 5)
			mvarTablePoolCount = CShort(Mid(TempRet, 56, 5))
		End If
	End Sub
	
	''' <summary>
	''' Reads TBLD01, TBLD02 and so on until a read returns no data, building one TableDimension per
	''' record and adding it keyed by field name.
	''' </summary>
	Private Sub ParseTblDim()
		
		Dim dimCount As Short
		Dim seqNum As Short
		Dim callString As String
		Dim dataLen As Integer
		Dim TempStr As String
		
		Dim tempAny(SQConnection.DQDataLength) As Byte
		Dim TblDim As TableDimension
		
		With SQConnection
			Do
				dimCount = dimCount + 1
				callString = Left(mvarTableName & Space(10), 10) & "TBLD" & Right("0" & CStr(dimCount), 2)
				dataLen = .DQDataReadBinAPI(callString, tempAny, False)
				If dataLen <= 0 Then Exit Do
				
				TblDim = New TableDimension
				With TblDim
					' The binary values at bytes 136, 138 and 142 are read first and then
					' overwritten by CopyMemoryString, so the later text conversion of the whole
					' record does not use them.
					.NumberIntervals = toASCII6(tempAny(136)) ' <---------------- 11.10.00.08
					Call CopyMemoryString(tempAny, 136, "@@", 2)
					' An interval count equal to 16448 or negative is reset to 0, as is an
					' interval base of 16448 or more.
					If .NumberIntervals = 16448 Or .NumberIntervals < 0 Then .NumberIntervals = 0
					.IntervalSize = toASCII11(tempAny(138))
					Call CopyMemoryString(tempAny, 138, "@@@@", 4)
					.IntervalBase = toASCII11(tempAny(142))
					Call CopyMemoryString(tempAny, 142, "@@@@", 4)
					If .IntervalBase >= 16448 Then .IntervalBase = 0
					
					TempStr = SQConnection.ConvertEBCDICarray(tempAny, 0, dataLen)
					' Text positions are 1-based: name 5-14, length 25-30, edit code 31, symbol
					' 32, headings at 43, 63 and 83, edit word 103-134, break text 149-178.
					.fieldName = Trim(Mid(TempStr, 5, 10))
					.FieldLen = Trim(Mid(TempStr, 25, 6))
					.EditCode = Mid(TempStr, 31, 1)
					.EditSymbol = Mid(TempStr, 32, 1)
					.EditWord = RTrim(Mid(TempStr, 103, 32))
					.Heading1 = RTrim(Mid(TempStr, 43, 20))
					.Heading2 = RTrim(Mid(TempStr, 63, 20))
					.Heading3 = RTrim(Mid(TempStr, 83, 20))
					.Break = UIText(Mid(TempStr, 136, 1), False)
					.BreakText = Trim(Mid(TempStr, 149, 30))
					.GenerateOutsideRange = Mid(TempStr, 179, 1)
				End With
				
				'-- Read the TblDim and parse any assign data
				seqNum = 257
				' Assign pairs are two 128-character fields each, starting at 257. The first
				' record holds six pairs, at 257 through 1537. Reaching 1793 reads a continuation
				' record of the same key from position 1, and the loop stops at the end of the
				' text or on an empty continuation.
				Do While seqNum < Len(TempStr)
					Call TblDim.CompareAssigns.Add(Trim(Mid(TempStr, seqNum, 128)), Trim(Mid(TempStr, seqNum + 128, 128)), "")
					seqNum = seqNum + 128 + 128
					If seqNum >= 1793 Then
						TempStr = .DQDataReadStringAPI(callString, False)
						If TempStr = "" Then Exit Do
						seqNum = 1
					End If
				Loop 
				
				Call Me.TableDimensions.Add(TblDim, TblDim.fieldName)
				
			Loop 
		End With
		
	End Sub
End Class
