' Formats a SQL statement for display in a RichTextBox by cutting it into nine keyword clauses and
' laying out each one. FormatSQL is the entry point: it keeps the last statement and its layout,
' and for a new statement runs SplitSQL to find each clause's start and length, then fmtStmt to
' format the clauses in order and join them with line breaks. Clause text and results live in
' clauseArr, indexed 1 to 9 by the keys set in the constructor, and GetClause, GetClauseArray,
' GetRemarksArray and clEmpty read them afterwards. Text after UNION goes to a second instance of
' this class, so each UNION gets its own nested formatter.
Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class ClsFormatSQL
	Implements IFormatSql

	Private clauseLeftMargin As Short
	Private singleSpaceLen As Short
	Private Const CommentChar As Short = 167
	'local variable(s) to hold property value(s)
	Private mvarTypeCheckingOn As Boolean
	Private mvarDatabase As String
	Private mvarSyntax As String
	Private mvarObjectNaming As SEQUELobject.ObjectNamingEnum
	Private selectTree() As parseNodeType
	Private mvarSQLstmtFormatted As String
	''' <summary>
	''' Width left for text on a line, in twips, worked out by FormatSQL from the RichTextBox width,
	''' frame width and tab indent.
	''' </summary>
	Private len0 As Single
	Private lenR As Single
	Private TabStrtCnt As Short
	Private ClauseStr As String = ""
	''' <summary>
	''' Slots 1 to 9 hold select, from, join, where, group by, having, union, order by and fetch
	''' first in that order; slot 0 is left unused.
	''' </summary>
	Private clauseArr(9) As clauseDef
	''' <summary>
	''' Formats the query that follows UNION; fmtStmt replaces it only when the union clause text
	''' changes, so an unchanged union keeps its own cached result.
	''' </summary>
	Private subQueryFmtUnion As ClsFormatSQL
	Private tabsize As Single
	Private clauseSize As Integer

	Friend Property DataBase() As String
		Get
			'used when getting a value from the object.
			If lenb(mvarDatabase) = 0 Then
				' An empty database name reads back as *SEQUEL.
				mvarDatabase = "*SEQUEL"
			End If
			DataBase = mvarDatabase
		End Get
		Set(ByVal Value As String)
			'used when assigning a value to the object.
			If Len(Value) = 0 Or Value = "*SAME" Then
				Value = "*SEQUEL"
			End If
			mvarDatabase = Value
			' The connection has to be assigned before this setter runs, which is why New sets
			' parentSEQUELconnection first.
			mvarSequelConnection.DBConnect(Value, Nothing, False)
			Dim js As String = CStr(mvarSequelConnection.DatabaseInfo(Value, SEQUELconnection.DBinfoEnum.DB_platformType))
		End Set
	End Property
	''' <summary>
	''' The setter stores *SERVER whatever value is passed, so this property reads as *SERVER either
	''' way.
	''' </summary>
	Friend Property Syntax() As String
		Get
			'used when getting a value from the object.
			If lenb(mvarSyntax) > 0 Then
				Syntax = mvarSyntax
			Else
				Syntax = "*SERVER"
			End If
		End Get
		Set(ByVal Value As String)
			'used when assigning a value to the object.
			mvarSyntax = "*SERVER"
		End Set
	End Property

	Private ReadOnly Property typeCheckingOn() As Boolean
		Get
			' A Static local in an instance property is kept per instance, so the platform lookup
			' below runs only when DataBase differs from the last name checked; the first call
			' always looks it up, because DataBase is never empty.
			Static priorDatabase As String
			Dim dbType As String

			If DataBase <> priorDatabase Then
				priorDatabase = DataBase
				dbType = CStr(mvarSequelConnection.DatabaseInfo(DataBase, SEQUELconnection.DBinfoEnum.DB_platformType))
				' Only the platform types *SEQUEL, *DB2, *ISERIES and *ADS turn type checking on;
				' any other value turns it off.
				Select Case UCase(dbType)
					Case "*SEQUEL", "*DB2", "*ISERIES", "*ADS"
						DebugPrint("Expression Type Checking is On for Database Platform Type " & dbType)
						mvarTypeCheckingOn = True
					Case Else
						DebugPrint("Expression Type Checking is Off for Database Platform Type " & dbType)
						mvarTypeCheckingOn = False
				End Select
			End If
			Return mvarTypeCheckingOn
		End Get
	End Property


	Friend WriteOnly Property ObjectNaming() As SEQUELobject.ObjectNamingEnum Implements IFormatSql.ObjectNaming
		Set(ByVal Value As SEQUELobject.ObjectNamingEnum)
			mvarObjectNaming = Value
		End Set
	End Property


	Public WriteOnly Property parentSEQUELconnection() As SEQUELconnection
		Set(ByVal Value As SEQUELconnection)
			mvarSequelConnection = Value
		End Set
	End Property


	Public ReadOnly Property sqlStmt() As String
		Get
			sqlStmt = mvarSQLstmt
		End Get
	End Property


	Friend ReadOnly Property GetClause(ByVal i As Short) As String Implements IFormatSql.GetClause
		Get
			Dim qOut As String
			Dim qSC As ClsFormatSQL
			' A clause other than union returns its raw text only when it has at least one element
			' past index 0, otherwise an empty string.
			If i <> 7 Then
				If safeUbound(clauseArr(i).ElemArr) > 0 Then
					GetClause = clauseArr(i).ClauseInput
				Else
					GetClause = ""
				End If
			Else
				If Len(clauseArr(i).ClauseInput) > 5 Then
					qSC = subQueryFmtUnion
					' Padding with four spaces keeps Left$ at nine characters, so a short input
					' compares without error against "union all".
					If StrComp(Left$(clauseArr(i).ClauseInput & Space(4), 9), "union all", vbTextCompare) = 0 Then
						qOut = "UNION ALL"
					Else
						qOut = "UNION"
					End If
					' The union text is rebuilt from the nested formatter, starting with its
					' select and from clauses and adding where, group by, having, union and order
					' by only when not empty; a nested union recurses through its own
					' GetClause(7).
					qOut = qOut & " " & qSC.GetClause(1) & " " & qSC.GetClause(2)
					If qSC.clEmpty(4) = False Then qOut = qOut & " " & qSC.GetClause(4)
					If qSC.clEmpty(5) = False Then qOut = qOut & " " & qSC.GetClause(5)
					If qSC.clEmpty(6) = False Then qOut = qOut & " " & qSC.GetClause(6)
					If qSC.clEmpty(7) = False Then qOut = qOut & " " & qSC.GetClause(7)
					If qSC.clEmpty(8) = False Then qOut = qOut & " " & qSC.GetClause(8)

					qSC = Nothing
					If Len(qOut) > 0 Then
						GetClause = qOut
					Else
						GetClause = clauseArr(i).ClauseInput
					End If
				Else
					GetClause = ""
				End If
			End If

		End Get
	End Property
	Friend ReadOnly Property GetClauseArray(ByVal i As Short) As String() Implements IFormatSql.GetClauseArray
		Get
			' When the clause has fewer than two elements, the array is reset to one empty
			' element; a clone is returned so callers cannot resize the stored array.
			If safeUbound(clauseArr(i).ElemArr) > 1 Then
			Else
				ReDim clauseArr(i).clauseArray(0)
			End If
			Return clauseArr(i).clauseArray.Clone()
		End Get
	End Property


	Friend ReadOnly Property GetRemarksArray(ByVal i As Short) As String() Implements IFormatSql.GetRemarksArray
		Get
			If safeUbound(clauseArr(i).ElemArr) > 1 Then
			Else
				ReDim clauseArr(i).remarksArray(0)
			End If
			Return clauseArr(i).remarksArray.Clone()
		End Get
	End Property
	Private ReadOnly Property GetClauseErrors(ByVal i As Short) As String() Implements IFormatSql.GetClauseErrors
		Get
			' Unlike the two accessors above, the test here is on the Errors array itself.
			If safeUbound(clauseArr(i).Errors) > 1 Then
			Else
				ReDim clauseArr(i).Errors(0)
			End If
			Return clauseArr(i).Errors.Clone()
		End Get
	End Property
	''' <summary>
	''' Reads the flag fmtStmt sets on every pass, even for clauses that were not found.
	''' </summary>
	Private ReadOnly Property clEmpty(ByVal i As Short) As Boolean Implements IFormatSql.Item
		Get
			clEmpty = clauseArr(i).clEmpty
		End Get
	End Property


	Public Function FormatSQL(ByRef sqlStmt As String, Optional ByRef rtb As RichTextBox = Nothing, Optional ByRef indent As Short = 0, Optional ByRef HideComments As Object = Nothing, Optional ByVal WordWrapOnly As Boolean = False) As String Implements IFormatSql.FormatSQL
		' Static locals are kept per instance and store the width and font of the last layout, so
		' a repeat call for the same text and box can return the cached result.
		Static priorWidth As Single
		Static priorFontsig As String
		Dim fsig As String
		Dim reFormatFlag As Boolean
		Dim tempString As String
		If rtb IsNot Nothing Then mvarRTB = rtb
		If WordWrapOnly Then
			Return formatSQLwithoutSyntaxChecking(sqlStmt)
		End If
		' Same text without a box returns the cache; same text with a box returns it only if the
		' box width and font signature match. Otherwise fmtStmt runs again without re-splitting,
		' so only the layout is redone.
		If mvarSQLstmt = sqlStmt Then
			If Not rtb Is Nothing Then
				fsig = mvarRTB.Font.Name & mvarRTB.Font.SizeInPoints & mvarRTB.Font.Italic & mvarRTB.Font.Bold

				If priorWidth = PixelsToTwipsX(mvarRTB.Width) Then
					If fsig = priorFontsig Then
						FormatSQL = mvarSQLstmtFormatted
						Exit Function
					End If
				End If
			Else
				FormatSQL = mvarSQLstmtFormatted
				Exit Function
			End If
		Else
			reFormatFlag = True
		End If
		If reFormatFlag Then
			mvarSQLstmt = sqlStmt
			SplitSQL()
			tempString = sqlStmt
			tempString = Regex.Replace(tempString, "(\/\*[\s]*<S)(-|(?=[A-Za-z]))", "**<**")
			tempString = Regex.Replace(tempString, "-S>[\s]*\*\/", "**>**")
			buildCommentArray(tempString)
		End If
		' subQueryCnt holds the indent only while fmtStmt runs and is set back to 0 afterwards.
		subQueryCnt = indent
		If rtb Is Nothing Then
			priorWidth = 0
			priorFontsig = ""
		Else

			priorWidth = PixelsToTwipsX(mvarRTB.Width)
			priorFontsig = fsig
			ind = indent
			setupRTBforParse()
			' Subtracts eight frame widths and one tab width for each level of indent plus the
			' starting tab count plus one.
			len0 = PixelsToTwipsX(mvarRTB.Width) - FrameXwidth * 8 - PixelsToTwipsX(tabsize) * (ind + TabStrtCnt + 1)
		End If

		'determine SQL statement type and length
		mvarSQLstmtFormatted = fmtStmt()
		FormatSQL = mvarSQLstmtFormatted
		subQueryCnt = 0

	End Function
	Private Function formatSQLwithoutSyntaxChecking(ByVal sqlStmt As String) As String
		Dim localstr As String = ""
		Dim ta() As String
		Dim tb As String()
		Dim i As Integer
		Dim srchStr As String
		Dim iteration As Integer


		srchStr = "\b(select|from|where|group by|having|union|order by|fetch first|(\bleft |\bright |\bpartial )?(\bouter )?\bjoin)\b"
		' Puts a line break before each clause keyword, case-insensitively, so "select a from b"
		' becomes CRLF "select a " CRLF "from b" and the first element of the split is empty.
		' "left outer join" matches as one unit, so the break falls before "left".
		sqlStmt = Regex.Replace(sqlStmt, srchStr, vbCrLf & "$1", RegexOptions.IgnoreCase)
		ta = Split(sqlStmt, vbCrLf)

		' Each piece is wrapped to the width of mvarRTB, so a box must have been supplied in this
		' call or an earlier one.
		For i = 0 To ta.length - 1
			tb = autoWordWrap(ta(i), PixelsToTwipsX(mvarRTB.Width))
			For iteration = 0 To UBound(tb)
				localstr = localstr + tb(iteration) & highSpace() & vbCrLf
			Next
		Next
		formatSQLwithoutSyntaxChecking = localstr
		subQueryCnt = 0
	End Function

	Private Function SplitSQL() As Boolean
		'locates each of the clauses within the query
		'Local variables
		Dim ci As Int16

		Dim findx As Int16
		Dim quoteChar As String

		Dim ls As String
		Dim cp0 As Int16
		Dim pchar As String
		Dim CmdEnd As Integer
		Dim SQLstmtCleared As String

		SQLstmtCleared = mvarSQLstmt
		' fmtStmt cuts mvarSQLstmt with the offsets found in this cleared copy, so they line up
		' only if the cleared text keeps the original character positions; the trailing space lets
		' a key at the very end pass the check on the next character.
		SQLstmtCleared = ClearQuotedStrings(SQLstmtCleared, "", True, True) & " "
		Me.SQLstmtCleared = SQLstmtCleared

		'initialize the component parts of each clause
		For ci = 1 To 9
			' Besides whitespace, the character allowed right after the key: "*" for select and
			' "(" for having.
			quoteChar = " "
			If ci = 2 Then
				quoteChar = "*"
			End If
			If ci = 4 Or ci = 6 Then
				quoteChar = "("
			End If
			' Join is reset here and then skipped by moving ci on to the where clause, so join
			' gets no keyword search of its own.
			If ci = 3 Then
				clauseArr(ci).ClauseInput = ""
				ReDim clauseArr(ci).ElemArr(0)
				ReDim clauseArr(ci).clauseArray(0)
				ReDim clauseArr(ci).remarksArray(0)
				ReDim clauseArr(ci).Errors(0)
				clauseArr(ci).GroupCnt = 0
				ci = ci + 1
			End If
			clauseArr(ci).clStart = -1
			clauseArr(ci).clLen = 0


			findx = 1
			Do While findx > 0
				findx = CShort(InStr(findx, SQLstmtCleared, clauseArr(ci).clKey, CompareMethod.Text))
				If findx > 0 Then
					' A key at position 1 is accepted with no check on the character after it.
					If findx = 1 Then
						clauseArr(ci).clStart = findx
						Exit Do
					Else
						ls = Mid(SQLstmtCleared, findx - 1, 1)
						' A match preceded by anything but whitespace is part of a longer word, so
						' the search resumes one character further on.
						If ls <> " " And ls <> vbCr And ls <> vbLf And ls <> vbTab Then
							findx = findx + 1
						Else
							pchar = Mid(SQLstmtCleared, findx + Len(clauseArr(ci).clKey), 1)
							If pchar = " " Or pchar = vbCr Or pchar = vbLf Or pchar = vbTab Or pchar = quoteChar Then
								clauseArr(ci).clStart = findx
								findx = -1
							Else
								findx = findx + 1
							End If
						End If
					End If
				Else
					findx = -1
				End If
			Loop
			If clauseArr(ci).clStart = -1 Then 'The clause was not found.
				clauseArr(ci).ClauseInput = ""
				ReDim clauseArr(ci).ElemArr(0)
				ReDim clauseArr(ci).clauseArray(0)
				ReDim clauseArr(ci).remarksArray(0)
				ReDim clauseArr(ci).Errors(0)
				clauseArr(ci).GroupCnt = 0
			End If
		Next ci
		If clauseArr(7).clStart > -1 Then
			'only look for the clauses that are after 'union'
			For ci = 1 To 7
				' Clauses 1 to 6 found after UNION belong to the query that follows it and are
				' cleared here; order by and fetch first are kept for the whole statement.
				If clauseArr(ci).clStart > clauseArr(7).clStart Then
					clauseArr(ci).clStart = -1
					clauseArr(ci).ClauseInput = ""
					ReDim clauseArr(ci).ElemArr(0)
					ReDim clauseArr(ci).clauseArray(0)
					ReDim clauseArr(ci).remarksArray(0)
					ReDim clauseArr(ci).Errors(0)
					clauseArr(ci).GroupCnt = 0
				End If
			Next
		End If


		'search backwards to 'join' invert key to test for... necessary to exclude 'file1,left outer join file2'
		Dim newKey As String()
		ReDim newKey(2)
		newKey(0) = "RENNI"
		newKey(1) = "RETUOLAITRAP"
		newKey(2) = "TLUAFEDYLNO"
		If clauseArr(3).clStart > 0 Then
			Dim letter As String
			Dim reversedLetters As String
			Dim cp As Int16
			' Walks backwards from the join, counting only characters with codes 65 to 122, so
			' spaces are skipped; the text is compared reversed. For "inner join", the five
			' letters before join read "RENNI", and the start moves back to the "i" of inner.
			For cp = clauseArr(3).clStart - 1 To 1 Step -1
				letter = Mid(SQLstmtCleared, cp, 1)
				If Asc(letter) > 64 And Asc(letter) < 123 Then
					cp0 = cp0 + 1
					reversedLetters = reversedLetters & letter
					Select Case cp0
						Case 5
							If StrComp(Left(reversedLetters, 5), "RENNI", vbTextCompare) = 0 Then
								clauseArr(3).clStart = cp
								Exit For
							End If
						Case 11
							If StrComp(Left(reversedLetters, 11), "TLUAFEDYLNO", vbTextCompare) = 0 Then
								clauseArr(3).clStart = cp
								Exit For
							End If
						Case 12
							If StrComp(Left(reversedLetters, 12), "RETUOLAITRAP", vbTextCompare) = 0 Then
								clauseArr(3).clStart = cp
								Exit For
							End If
						' No join prefix is longer than twelve letters, so the search stops at
						' thirteen.
						Case 13 'search goes past maximum look back length
							Exit For
					End Select
				End If
			Next cp
		End If
		For ci = 1 To 9
			If ci = 3 Then ci = ci + 1
			If clauseArr(ci).clStart > 0 Then
				For CmdEnd = 1 To 9
					If CmdEnd = 3 Then CmdEnd = CmdEnd + 1
					If CmdEnd <> ci Then
						If clauseArr(ci).clStart < clauseArr(CmdEnd).clStart Then
							If clauseArr(ci).clLen = 0 Then
								' A clause runs up to one character before the nearest clause
								' starting after it. For "select a from b", select starts at 1 and
								' from at 10, giving a length of 8, "select a". Clauses not found
								' have start -1 and never bound another.
								clauseArr(ci).clLen = CShort(clauseArr(CmdEnd).clStart - clauseArr(ci).clStart - 1)
							Else
								If clauseArr(ci).clStart + clauseArr(ci).clLen > clauseArr(CmdEnd).clStart Then
									clauseArr(ci).clLen = CShort(clauseArr(CmdEnd).clStart - clauseArr(ci).clStart - 1)
								End If
							End If
						End If
					End If
				Next CmdEnd
				If clauseArr(ci).clLen = 0 Then
					' The last clause runs to the end of the cleared text, trailing space
					' included: from at 10 in a 16-character copy gets length 7.
					clauseArr(ci).clLen = CShort(Len(SQLstmtCleared) - clauseArr(ci).clStart + 1)
				End If
			End If
		Next ci
	End Function

	Private Sub Class_Initialize_Renamed()
		Dim t0() As String
		Dim i As Int16
		' Trim strips the space after each key; the spaces only separate words in the list.
		t0 = Split("select ,from ,join ,where ,group by ,having ,union ,order by ,fetch first ", ",")
		For i = 1 To 9
			clauseArr(i).clKey = Trim(t0(i - 1))
		Next i
		tabsize = 0
	End Sub

	Public Sub New(ByVal database As String, ByVal syntax As String, ByRef con As SEQUELconnection)
		Call Class_Initialize_Renamed()
		' The connection is set before DataBase because the DataBase setter connects through it.
		parentSEQUELconnection = con
		Me.DataBase = database
		Me.Syntax = syntax
	End Sub

	Public Function InitializeParser() As Boolean
		'loading Parser for the first time
		Static CtorParseLoaded As Boolean
		On Error GoTo errorHandler
		Dim errtext As String
		' The Static flag is kept per instance, so a ParserTree is created once per instance; on
		' an error a message is shown and the function returns False.
		If CtorParseLoaded Then Return True
		parser = New ParserTree()
		CtorParseLoaded = True
		Return True
errorHandler:
		errtext = " " & Err.Number.ToString & " " & Err.Description
		DebugPrint("ViewPoint was unable to initialize the Parser in the InitializeParser Function:" & errtext)
		MsgBox("ViewPoint has unable to initialize the Parser." & vbCr & errtext, vbCritical, "Parser Error")
	End Function

	Private Function fmtStmt() As String
		Static priorUnionFlag As Boolean
		Dim clQ As String
		Dim stmtOut As String

		Dim fmtClause As String
		Dim i As Int16

		Try
			'*****************************************************
			'if mvarSQLstmt has nothing then exit function
			'*****************************************************
			If clauseArr(1).clStart = 0 Then
				Exit Function
			End If
			curErrorOffset = 0
			UnionQuery = False

			For i = 1 To 9
				If i = 3 Then i += 1
				If clauseArr(i).clStart > 0 Then
					clQ = Mid(mvarSQLstmt, clauseArr(i).clStart, clauseArr(i).clLen)
					If LenB(clQ) > 0 Then
						curClause = i
						' An unchanged clause skips the fmtSQLstmt parse. Union is always
						' reprocessed, and order by is reprocessed when this statement's union
						' status differs from the previous call, since UnionQuery is set at clause
						' 7 before clause 8 is reached.
						If StrComp(clQ, clauseArr(curClause).ClauseInput) <> 0 Or i = 7 Or (i = 8 And UnionQuery <> priorUnionFlag) Then ' must reprocess clause every time
							If i <> 7 Then
								clauseArr(curClause).ClauseInput = clQ
								fmtClause = fmtSQLstmt(clQ, clauseArr(i).clKey)
							Else
								If clauseArr(7).clStart > 0 Then
									If Len(clQ) > 0 Then
										UnionQuery = True
										If StrComp(clQ, clauseArr(curClause).ClauseInput) <> 0 Then
											subQueryFmtUnion = New ClsFormatSQL(DataBase, Syntax, mvarSequelConnection)
											clauseArr(curClause).ClauseInput = clQ
										End If
										' "UNION ALL" and the character after it are 10 characters.
										' Mid$ from 11 removes them, and Mid$ from 7 removes "UNION ".
										If StrComp(Left$(clQ & Space(5), 9), "UNION ALL", vbTextCompare) = 0 AndAlso Char.IsWhiteSpace(Mid$(clQ & Space(5), 10, 1), 0) Then
											clQ = Mid$(clQ, 11)
											ClauseStr = " UNION ALL "
										Else
											clQ = Mid$(clQ, 7)
											ClauseStr = " UNION "
										End If
										' The nested formatter gets the same box, so the query
										' after UNION is laid out at the same width.
										ClauseStr = ClauseStr & vbCrLf & subQueryFmtUnion.FormatSQL(clQ, mvarRTB)
									End If
								End If

							End If
						End If
						If i > 1 Then
							stmtOut = stmtOut & vbCrLf
						End If
						If i <> 7 Then
							' Runs for unchanged clauses too, so only the fmtSQLstmt parse is
							' saved by the check above.
							Call addElArrToClause()
						End If

						stmtOut = stmtOut & ClauseStr
						' Error offsets for the next clause count from the end of the output built
						' so far plus the line break that will precede it.
						curErrorOffset = CShort(Len(stmtOut & vbCrLf))
					End If
				End If
				If i <> 7 Then
					' A clause with fewer than two elements counts as empty and has its errors
					' cleared.
					If safeUbound(clauseArr(i).ElemArr) > 1 Then
						clauseArr(i).clEmpty = False
					Else
						clauseArr(i).clEmpty = True
						ReDim clauseArr(i).Errors(0)
					End If
				Else
					' For clause 7, tell the clause class whether a union was processed.."
					If UnionQuery = True Then
						clauseArr(i).clEmpty = False
					Else
						clauseArr(i).clEmpty = True
					End If
				End If
			Next i
			fmtStmt = stmtOut
			' Kept per instance so the next call can tell whether the union status changed.
			priorUnionFlag = UnionQuery
		Catch ex As Exception
			' On an exception the return value is never assigned, so FormatSQL stores and returns
			' Nothing.
			DebugPrint("An error was encountered in fmtStmt function of clsFormatSQL", True)
			DebugPrint(ex.Message, True)
		End Try

	End Function


End Class
