' Builds a regrouped copy of an existing query view. It loads every field of the view's FROM files
' from the connection, works out which SELECT columns must stay because they sit outside the GROUP
' BY or are used by WHERE, HAVING, JOIN or derived expressions, and lets the user pick grouping
' fields in a selection dialog. RegroupData drives the sequence, and field loading blocks in a
' polling loop while the connection's GotFileField events fill _regroupFieldList.
' CreateRegroupQuery then assembles the SELECT, WHERE, GROUP BY, HAVING and ORDER BY text for a
' new View object and hands it to listeners through DisplaySEQUELObject. The loaded file fields
' are reused by later calls once the dialog has been shown.
Imports SEQUEL.Common.Utilities
Imports System.Windows.Forms

Namespace SEQUEL.Data.DrillDown
''' <summary>
''' Field lists loaded by one call stay on the instance and are reused by later calls, whatever view
''' those calls pass.
''' </summary>
Public Class RegroupFacade
	''' <summary>
	''' Field name sent by the connection when more field records remain; GotFileField answers it by
	''' requesting the continuation.
	''' </summary>
	Private Const STR_More As String = "...More"
	''' <summary>
	''' Values of the view's DataBase (and, for STR_SEQUEL, Syntax) that select library defaults,
	''' qualification rules and GROUP BY naming.
	''' </summary>
	Private Const STR_LOCAL As String = "*LOCAL"
	Private Const STR_LOCALSYS As String = "*LOCALSYS"
	Private Const STR_SEQUEL As String = "*SEQUEL"
	''' <summary>
	''' Member used when a FROM entry names none.
	''' </summary>
	Private Const STR_FIRST As String = "*FIRST"

	''' <summary>
	''' Raised only when the field list is loaded, before the blocking field requests start.
	''' </summary>
	Public Event Busy As EventHandler
	''' <summary>
	''' Raised before dialogs or message boxes appear and at the end of RegroupData.
	''' </summary>
	Public Event CursorReset As EventHandler
	''' <summary>
	''' Carries the regrouped view built by CreateRegroupQuery to whoever displays it.
	''' </summary>
	Public Event DisplaySEQUELObject As EventHandler(Of DisplayObjectEventArgs)

	''' <summary>
	''' Set once the selection dialog has been shown; while True, RegroupData skips reloading the
	''' file fields.
	''' </summary>
	Private _regroupDoneOnce As Boolean
	''' <summary>
	''' One entry per distinct field name found in the FROM files, in arrival order; the dialog's
	''' plain entries are matched back to it by display name.
	''' </summary>
	Private _regroupFieldList As List(Of GroupFieldType)
	''' <summary>
	''' Rebuilt on every RegroupData call: one entry per SELECT column, carrying its grouping and
	''' required flags.
	''' </summary>
	Private _selectFieldList As List(Of SelectFieldType)
	''' <summary>
	''' Counts every GotFileField event for this instance, including continuation and end markers,
	''' so it can exceed the number of fields.
	''' </summary>
	Private _regroupFieldCount As Integer
	''' <summary>
	''' Correlation name or file name per FROM entry, from index 1; CheckFieldQualification uses it
	''' to tell file references from field names.
	''' </summary>
	Private _regroupFileList() As String
	''' <summary>
	''' Parts of the FROM entry being read; GotFileField and AddField read them while that file's
	''' request is outstanding.
	''' </summary>
	Private fLibrary As String
	Private fFile As String
	Private fMember As String
	Private fFormat As String
	Private fCorrelation As String
	''' <summary>
	''' File number of the FROM entry being read; after loading it holds the last one read, which
	''' CreateRegroupQuery uses to decide whether to qualify names.
	''' </summary>
	Private fNumber As Integer
	''' <summary>
	''' Polled by GetFileField and cleared by GotFileField when the end-of-list event arrives.
	''' </summary>
	Private gettingFields As Boolean
	''' <summary>
	''' Random identifier sent with each field request so GotFileField can ignore events meant for
	''' other listeners on the same connection.
	''' </summary>
	Private _handle As Integer
	''' <summary>
	''' Connection of the view being read; WithEvents ties its GotFileField event to the handler
	''' below.
	''' </summary>
	Private WithEvents _watchConnection As SEQUELconnection

	Private _fileFieldQualification As Boolean
	Private _newView As SEQUELobject

	Public Sub New()
		Dim rnd As New Random
		_handle = rnd.Next
	End Sub

	Public Property FileFieldQualification() As Boolean
		Get
			Return _fileFieldQualification
		End Get
		Set(ByVal value As Boolean)
			_fileFieldQualification = value
		End Set
	End Property

	Public Property RegroupFieldCount() As Integer
		Get
			Return _regroupFieldCount
		End Get
		Set(ByVal value As Integer)
			_regroupFieldCount = value
		End Set
	End Property

	Public Property RegroupFieldList() As List(Of GroupFieldType)
		Get
			Return _regroupFieldList
		End Get
		Set(ByVal value As List(Of GroupFieldType))
			_regroupFieldList = value
		End Set
	End Property

	Public Property SelectFieldList() As List(Of SelectFieldType)
		Get
			Return _selectFieldList
		End Get
		Set(ByVal value As List(Of SelectFieldType))
			_selectFieldList = value
		End Set
	End Property

	''' <summary>
	''' Empty protected hooks called just before each matching event is raised.
	''' </summary>
	Protected Sub OnBusy(ByVal e As EventArgs)
	End Sub

	Private Sub RaiseBusy(ByVal e As EventArgs)
		OnBusy(e)
		RaiseEvent Busy(Me, e)
	End Sub

	Protected Sub OnCursorReset(ByVal e As EventArgs)
	End Sub

	Private Sub RaiseCursorReset(ByVal e As EventArgs)
		OnCursorReset(e)
		RaiseEvent CursorReset(Me, e)
	End Sub

	Protected Sub OnDisplaySEQUELObject(ByVal e As DisplayObjectEventArgs)
	End Sub

	Private Sub RaiseDisplaySEQUELObject(ByVal e As DisplayObjectEventArgs)
		OnDisplaySEQUELObject(e)
		RaiseEvent DisplaySEQUELObject(Me, e)
	End Sub

	''' <summary>
	''' These overloads fill in defaults: no record values, no graph form and not in a dashboard.
	''' </summary>
	Public Sub RegroupData(ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject)
		RegroupData(grdView, tmpViewObj, False, Nothing, False)
	End Sub

	Public Sub RegroupData(ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject, ByRef passRecordValues As Boolean)
		RegroupData(grdView, tmpViewObj, passRecordValues, Nothing, False)
	End Sub

	Public Sub RegroupData(ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject, ByRef gph As IFrmGrapher)
		RegroupData(grdView, tmpViewObj, False, gph, False)
	End Sub

	''' <summary>
	''' Runs the whole regroup: it loads file fields when needed, builds the SELECT field list,
	''' flags fields required by the clauses and derived expressions, then shows the dialog, which
	''' builds and publishes the new query.
	''' </summary>
	Public Sub RegroupData(ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject, ByVal passRecordValues As Boolean, ByVal gph As IFrmGrapher,
	 ByVal inDashboard As Boolean)
		Dim fromClause As String()

		VPConnector.DebugPrint("frmViewer_RegroupData start", True)

		If _regroupDoneOnce = False Then
			_regroupFieldList = New List(Of GroupFieldType)
			RaiseBusy(EventArgs.Empty)
			fromClause = GetFromClauseArray(tmpViewObj)
			GetFieldFiles(tmpViewObj, fromClause)
		End If

		' Must come before addViewFields and the clause checks, which resolve file and field
		' qualifiers against this list.
		_regroupFileList = getFileList(tmpViewObj)

		_selectFieldList = New List(Of SelectFieldType)
		addViewFields(tmpViewObj, _selectFieldList)
		' The clause checks only flag entries already in _selectFieldList, so they run after it is
		' filled; checkAllRequiredFields then follows derived expressions of the fields flagged so
		' far.
		CheckWhereClause(tmpViewObj)
		CheckHavingClause(tmpViewObj)
		CheckJoinClause(tmpViewObj)
		checkAllRequiredFields(tmpViewObj, _selectFieldList, _regroupFieldList)
		ShowSelectFromList(tmpViewObj, passRecordValues, grdView, inDashboard, gph)
		RaiseCursorReset(EventArgs.Empty)
	End Sub

	''' <summary>
	''' Returns the FROM entries, tab-separated per file, with index 0 not a file. When the FROM
	''' clause holds an ampersand, the merged statement is parsed instead, in a temporary object
	''' that is added to the connection's object collection only for the parse and removed right
	''' after.
	''' </summary>
	Private Function GetFromClauseArray(ByVal view As SEQUELobject) As String()
		Dim tmpObj As SEQUELobject
		Dim fromClause As String()

		If InStr(view.SQLclause(SQLClauseType.clfrom), "&", CompareMethod.Binary) > 0 Then
			'This merged version of SQLclauseArray(), to retrieve the JOINS between the files
			tmpObj = New SEQUELobject
			tmpObj = view.SEQUELconnection.SEQUELobjects.Add("", "", 0)
			tmpObj.sqlStmt = view.sqlStmtMerged
			fromClause = tmpObj.SQLclauseArray(SQLClauseType.clfrom)
			view.SEQUELconnection.SEQUELobjects.Remove(tmpObj.ObjectID.ToString)
		Else
			fromClause = view.SQLclauseArray(SQLClauseType.clfrom)
		End If
		Return fromClause
	End Function

	''' <summary>
	''' Reads fields for each FROM entry from index 1 on. Each call blocks until that file's fields
	''' have arrived, so files are read one after another and fileNum follows FROM order.
	''' </summary>
	Private Sub GetFieldFiles(ByVal view As SEQUELobject, ByVal fromClause() As String)
		Dim last As Integer
		Dim i As Integer

		last = fromClause.Length - 1
		RegroupFieldCount = 0
		For i = 1 To last
			GetFileField(fromClause(i), i, view)
		Next
	End Sub

	''' <summary>
	''' Requests the fields of one FROM entry and waits for them. An entry ending in &lt;JOIN&gt; is
	''' skipped. The entry is split on tabs into library, file, member, format and correlation; an
	''' empty correlation falls back to the file name and an empty member to STR_FIRST.
	''' </summary>
	Private Sub GetFileField(ByVal fromClause As String, ByVal fileNumber As Integer, ByVal tmpViewObj As SEQUELobject)
		Dim fromClauseArray() As String
		Dim fieldRecord As New GroupFieldType
		Dim tmpStr As String

		If fromClause.EndsWith("<JOIN>") Then Return
		_watchConnection = tmpViewObj.SEQUELconnection
		fromClauseArray = fromClause.Split(vbTab)
		fLibrary = fromClauseArray(0)
		fFile = fromClauseArray(1)
		fMember = fromClauseArray(2)
		fFormat = fromClauseArray(3)
		fCorrelation = fromClauseArray(4)

		If String.IsNullOrEmpty(fCorrelation) = True Then
			fCorrelation = fFile
		End If
		If String.IsNullOrEmpty(fMember) = True Then
			fMember = STR_FIRST
		End If
		' With no library given, the default depends on the view's DataBase; any other DataBase
		' value leaves the library empty.
		If String.IsNullOrEmpty(fLibrary) = True Then
			Select Case tmpViewObj.DataBase
				Case STR_SEQUEL
					fLibrary = "*LIBL"
					VPConnector.DebugPrint("RegroupData changed library to *LIBL", True)
				Case STR_LOCAL
					fLibrary = _watchConnection.UserID
					VPConnector.DebugPrint("RegroupData changed library to " & fLibrary, True)
				Case STR_LOCALSYS
					fLibrary = "*LIBL"
					VPConnector.DebugPrint("RegroupData changed library to *LIBL", True)
			End Select
		End If

		' The flag is raised before the request so that an end event arriving during the call is
		' not lost; fNumber must also be set first because AddField stamps it on each field.
		gettingFields = True
		fNumber = fileNumber
		' DataBase values starting with * use the connection's field list request; any other value
		' is sent as a database name in a fixed-width COLUMNS request, with * turned into % in the
		' library and file.
		If tmpViewObj.DataBase.StartsWith("*") Then 'new getFileFields method
			_watchConnection.GetFileFields(fLibrary, fFile, fFormat, SEQUELconnection.GetFieldListType.EXTENDED, _handle, False)
		Else
			' Layout: COLUMNS, three spaces and eleven more, then the database padded to 18, the
			' library to 64 and the file to 64 characters; for DataBase MYDB the database part is
			' MYDB followed by 14 spaces.
			tmpStr = String.Format("COLUMNS   {0}{1}{2}{3}", Space(11), tmpViewObj.DataBase.PadRight(18),
				fLibrary.Replace("*"c, "%"c).PadRight(64),
				fFile.Replace("*"c, "%"c).PadRight(64))

			_watchConnection.GetColumns(tmpStr, _handle)
		End If
		' Pumps Windows messages so the connection's events can run on this thread; the method
		' returns only after GotFileField sees the end marker.
		Do While gettingFields = True
			Sleep(1)
			Application.DoEvents()
		Loop
	End Sub

	''' <summary>
	''' Handles one field record. Events with another target handle are dropped. A Nothing field
	''' name marks the end of the list; STR_More asks for the next batch with a CONTINUE request
	''' using the same file parts, which is why those parts are kept in fields.
	''' </summary>
	Private Sub _watchConnection_GotFileField(ByRef Field As String, ByRef FieldAttribute As String, ByRef Text As String, ByRef ColHdg As String,
		ByRef EditCode As String, ByRef EditWord As String, ByRef AliasName As String, ByRef EventTarget As Integer) _
		Handles _watchConnection.GotFileField

		If EventTarget <> _handle Then Return

		_regroupFieldCount = _regroupFieldCount + 1
		Select Case Field
			Case Nothing
				gettingFields = False
			Case STR_More
				_watchConnection.GetFileFields(fLibrary, fFile, fFormat, SEQUELconnection.GetFieldListType.CONTINUE, _handle, False)
			Case Else
				AddField(Field, Text, ColHdg, AliasName)
		End Select
	End Sub

	''' <summary>
	''' Adds one field unless a field of the same name (ordinal comparison) is already loaded, so a
	''' name shared by two files keeps only the first file's entry. The display name is the column
	''' heading, the text, the alias or the field name, in that order, skipping any empty or already
	''' used candidate; the heading and text are also skipped when equal to the field name.
	''' </summary>
	Private Sub AddField(ByVal field As String, ByVal text As String, ByVal columnHeading As String, ByVal aliasName As String)
		Dim fieldRecord As GroupFieldType
		Dim nm As String
		Dim sb As System.Text.StringBuilder

		If isFieldDuplicate(field) = True Then Return
		' The heading is treated as up to three 20-character lines, each trimmed and joined with a
		' space. For a 45-character heading the parts are 0-19, 20-39 and 40-44; a 30-character
		' heading gives 0-19 and 20-29 appended as they are, with the final Trim tidying only the
		' ends.
		If columnHeading.Length > 0 Then
			sb = New System.Text.StringBuilder
			If columnHeading.Length >= 20 Then
				sb.Append(columnHeading.Substring(0, 20).Trim)
				sb.Append(" ")
				If columnHeading.Length >= 40 Then
					sb.Append(columnHeading.Substring(20, 20).Trim)
					sb.Append(" ")
					sb.Append(columnHeading.Substring(40).Trim)
				Else
					sb.Append(columnHeading.Substring(20))
				End If
			Else
				sb.Append(columnHeading.Trim)
			End If
			columnHeading = sb.ToString.Trim
		End If

		nm = columnHeading
		If String.IsNullOrEmpty(nm) = True OrElse isNameDuplicate(nm) = True OrElse nm.Equals(field, StringComparison.Ordinal) = True Then nm = text
		' Example: an empty heading, a text already used by another field and the alias ORD_DATE
		' give the display name ORD DATE.
		If String.IsNullOrEmpty(nm) = True OrElse isNameDuplicate(nm) = True OrElse nm.Equals(field, StringComparison.Ordinal) = True Then nm = Replace(aliasName, "_", " ")
		' The field name is the last resort and is taken without a duplicate check, so two entries
		' can share a display name.
		If String.IsNullOrEmpty(nm) = True OrElse isNameDuplicate(nm) = True Then nm = field
		fieldRecord = New GroupFieldType
		With fieldRecord
			.fileNum = fNumber
			.filename = fFile
			.fileCorrelation = fCorrelation
			.displayField = nm
			.fieldName = field
			.fieldFiltered = False
		End With
		_regroupFieldList.Add(fieldRecord)
	End Sub

	''' <summary>
	''' Case-sensitive, ordinal search of the loaded fields by field name; isNameDuplicate below
	''' does the same over display names for AddField.
	''' </summary>
	Private Function isFieldDuplicate(ByRef checkFieldName As String) As Boolean
		Dim b As Boolean

		For Each fld As GroupFieldType In _regroupFieldList
			If fld.fieldName.Equals(checkFieldName, StringComparison.Ordinal) = True Then
				b = True
				Exit For
			End If
		Next
		Return b
	End Function

	Private Function isNameDuplicate(ByRef checkDisplayField As String) As Boolean
		Dim b As Boolean

		For Each fld As GroupFieldType In _regroupFieldList
			If fld.displayField.Equals(checkDisplayField, StringComparison.Ordinal) = True Then
				b = True
				Exit For
			End If
		Next
		Return b
	End Function

	''' <summary>
	''' Skips the five characters of the WHERE keyword and flags the SELECT entries that the
	''' condition refers to; HAVING below skips six.
	''' </summary>
	Private Sub CheckWhereClause(ByVal view As SEQUELobject)
		Dim tmpClause As String
		tmpClause = view.SQLclause(SQLClauseType.clwhere)
		If tmpClause.Length() > 0 Then
			checkFieldDependency(view, _selectFieldList, _regroupFieldList, tmpClause.Substring(5), True)
		End If
	End Sub

	Private Sub CheckHavingClause(ByVal view As SEQUELobject)
		Dim tmpClause As String
		tmpClause = view.SQLclause(SQLClauseType.clhaving)
		If tmpClause.Length() > 0 Then
			checkFieldDependency(view, _selectFieldList, _regroupFieldList, tmpClause.Substring(6), True)
		End If
	End Sub

	''' <summary>
	''' Drops everything up to and including the first JOIN (case-insensitive) before checking the
	''' join condition's field references.
	''' </summary>
	Private Sub CheckJoinClause(ByVal tmpViewObj As SEQUELobject)
		Dim tmpClause As String
		Dim index As Int32
		tmpClause = tmpViewObj.SQLclause(SQLClauseType.cljoin)
		index = tmpClause.IndexOf("JOIN", StringComparison.CurrentCultureIgnoreCase) + 4
		If tmpClause.Length > 0 Then
			checkFieldDependency(tmpViewObj, _selectFieldList, _regroupFieldList, tmpClause.Substring(index), True)
		End If
	End Sub

	''' <summary>
	''' Fills lst with one SelectFieldType per SELECT column that has a matching SEQUELcolumn,
	''' setting grouping flags from the GROUP BY clause. Parsed entries start at index 1 and are
	''' tab-separated, with the file at 0, the name at 1, the alternate name at 3, the alias at 10
	''' and the derived expression at 11.
	''' </summary>
	Public Sub addViewFields(ByVal tmpViewObj As SEQUELobject, ByVal lst As IList(Of SelectFieldType))
		Dim groupClause As IList(Of String) = New List(Of String)
		Dim conn As SEQUELconnection = tmpViewObj.SEQUELconnection
		Dim tmpArray() As String
		Dim lastField As Integer
		Dim groupArray() As String
		Dim tmpclause As String
		Dim tmpObj As SEQUELobject

		'Check to see if our object has any SQL variables...
		'If so, we have to strip those out before doing a SQLclauseArray()...
		tmpclause = tmpViewObj.SQLclause(SQLClauseType.clselect)
		' The temporary object comes from the watched connection's collection when one has been
		' set; otherwise a standalone object is used.
		If safeUbound(conn.getVariablesList(tmpclause)) > 0 Then
			tmpObj = New SEQUELobject
			If _watchConnection Is Nothing = False Then
				tmpObj = _watchConnection.SEQUELobjects.Add("", "", tmpViewObj.ObjectType)
			End If
			tmpObj.sqlStmt = tmpViewObj.sqlStmtMerged
			tmpArray = tmpObj.SQLclauseArray(SQLClauseType.clselect)
			tmpObj = Nothing
		Else
			tmpArray = tmpViewObj.SQLclauseArray(SQLClauseType.clselect)
		End If
		lastField = safeUbound(tmpArray) - 1
		' A leading DISTINCT entry is removed by shifting the later entries down one place and
		' shrinking the array, so that entry i pairs with column i in the loop below.
		If StrComp(Left(tmpArray(1), 9), "DISTINCT" & vbTab, CompareMethod.Text) = 0 Then
			Dim i As Integer
			For i = 2 To lastField
				tmpArray(i - 1) = tmpArray(i)
			Next i
			lastField -= 1
			ReDim Preserve tmpArray(lastField)
		End If
		' GROUP BY entries are reduced to bare field names, qualified the same way as SELECT names
		' so that they compare equal.
		groupArray = tmpViewObj.SQLclauseArray(SQLClauseType.clgroup)
		For group = 1 To groupArray.Length - 1
			groupClause.Add(GetFieldName(groupArray(group)))
		Next group

		' Columns the view can't resolve are skipped; an exception stops the loop and keeps the
		' fields added so far.
		Try
			For i = 1 To tmpArray.Length - 1
				Dim fldCol As SEQUELcolumn = tmpViewObj.SEQUELcolumns(i, True)
				If fldCol Is Nothing = False Then
					Dim fieldArr() As String = tmpArray(i).Split(vbTab)
					Dim selectfield As SelectFieldType = GetSelectField(fieldArr, fldCol)
					CheckSelectIsGrouping(groupClause, selectfield)
					lst.Add(selectfield)
				End If
			Next i
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Builds the entry for one SELECT column. The display name is the three column headings joined
	''' by spaces, or the column display name when all are blank; the file and name pass through
	''' CheckFieldQualification so that swapped or numeric qualifiers are normalized first.
	''' </summary>
	Private Function GetSelectField(ByVal fieldArr() As String, ByVal fldCol As SEQUELcolumn) As SelectFieldType
		Dim altName As String = fieldArr(3)
		Dim aliasName As String = fieldArr(10)
		Dim derived As String = fieldArr(11)
		Dim dispName As String = String.Format("{0} {1} {2}", fldCol.ColumnHeading1.Trim, fldCol.ColumnHeading2.Trim, fldCol.ColumnHeading3.Trim).Trim
		If String.IsNullOrEmpty(dispName) Then dispName = fldCol.ColumnDisplayName
		Dim name As String = fieldArr(1)
		Dim fileName As String = fieldArr(0)
		CheckFieldQualification(name, fileName)
		Dim selectField As SelectFieldType = New SelectFieldType With {.fldName = name, .fldFileName = fileName, .fldAltName = altName, _
			.fldAliasName = aliasName, .displayName = dispName, .fldDerived = derived}
		Return selectField
	End Function

	''' <summary>
	''' Sets fldGrouping and fldRequired when the column matches no GROUP BY entry by name,
	''' alternate name, alias or trimmed derived expression, nor by file name. So fldGrouping marks
	''' columns outside the old GROUP BY, which the regrouped query must keep. All comparisons are
	''' culture-sensitive and case-sensitive.
	''' </summary>
	Private Sub CheckSelectIsGrouping(ByVal groupFlds As IList(Of String), ByVal selectField As SelectFieldType)
		Dim isGrouping As Boolean = False
		For Each groupFld As String In groupFlds
			If groupFld.Equals(selectField.fldName, StringComparison.CurrentCulture) OrElse
				groupFld.Equals(selectField.fldAltName, StringComparison.CurrentCulture) OrElse
				groupFld.Equals(selectField.fldAliasName, StringComparison.CurrentCulture) OrElse
				groupFld.Equals(Trim(selectField.fldDerived), StringComparison.CurrentCulture) Then
				isGrouping = True
			End If
		Next
		If isGrouping = False Then
			If selectField.fldFileName.Length > 0 Then
				For Each groupFld As String In groupFlds
					If groupFld.Equals(selectField.fldFileName, StringComparison.CurrentCulture) Then
						isGrouping = True
					End If
				Next
			End If
		End If
		If isGrouping = False Then
			selectField.fldGrouping = True
			selectField.fldRequired = True
		End If
	End Sub

	''' <summary>
	''' An entry with a tab holds file and field parts; they are normalized and only the field name
	''' is returned. An entry without a tab, such as an expression, is returned whole.
	''' </summary>
	Private Function GetFieldName(ByVal group As String) As String
		If group.IndexOf(vbTab) >= 0 Then
			Dim array() As String = group.Split(vbTab)
			Dim filename As String = array(0)
			Dim name As String = array(1)
			CheckFieldQualification(name, filename)
			Return name
		Else
			Return group
		End If
	End Function

	''' <summary>
	''' Flags the SELECT entries an expression depends on and returns True if any flag changed; this
	''' overload uses entry 0 for the grouping rule.
	''' </summary>
	Private Function checkFieldDependency(ByVal tmpViewObj As SEQUELobject, ByVal lst As IList(Of SelectFieldType), _
	 ByVal regroupFieldList As IList(Of GroupFieldType), ByVal Exp As String, ByVal boolExp As Boolean) As Boolean
		Return checkFieldDependency(tmpViewObj, lst, regroupFieldList, Exp, boolExp, 0)
	End Function

	''' <summary>
	''' References come from getColumnRefs on connections whose version string sorts above the one
	''' given, and otherwise from the view's boolean or expression parser, chosen by boolExp. A name
	''' match with the same file reference marks an entry required when the entry at lstIndex is
	''' flagged grouping and the field is not among the loaded fields; an alias or alternate-name
	''' match marks it required outright.
	''' </summary>
	Private Function checkFieldDependency(ByVal tmpViewObj As SEQUELobject, ByRef lst As IList(Of SelectFieldType), ByVal regroupFieldList As IList(Of GroupFieldType), ByVal Exp As String, ByVal boolExp As Boolean, ByVal lstIndex As Integer) As Boolean
		Dim output As Boolean
		Dim vFlds() As Object = Nothing
		Dim vRefs() As Object = Nothing
		Dim errMsg As String = ""

		If tmpViewObj.SEQUELconnection.SEQUELVersion > "08.03.000356" Then
			getColumnRefs(Exp, vFlds, vRefs, boolExp, tmpViewObj)
		ElseIf boolExp = True Then
			tmpViewObj.ParseSQLBoolean(Exp, errMsg, vFlds, vRefs)
		Else
			tmpViewObj.ParseSQLExpression(Exp, errMsg, vFlds, vRefs)
		End If
		For lpCnt As Integer = 0 To UBound(vFlds)
			If vFlds(lpCnt) Is Nothing = False AndAlso Not String.IsNullOrEmpty(vFlds(lpCnt).ToString) Then
				Dim fldName As String = vFlds(lpCnt).ToString
				For i As Integer = 0 To lst.Count - 1
					Dim fld As SelectFieldType = lst(i)
					' Select Case runs only the first matching branch, so an entry whose name
					' matches is not also checked by alias in that pass.
					Select Case fldName.ToLowerInvariant
						Case fld.fldName.ToLowerInvariant
							Dim fileRef As String = vRefs(lpCnt).ToString
							If fld.fldFileName.Equals(fileRef, StringComparison.CurrentCultureIgnoreCase) Then
								If Not IsNothing(lstIndex) Then
									If lst(lstIndex).fldGrouping AndAlso Not fld.fldRequired Then
										Dim bFieldFound As Boolean = False
										For gfldCnt As Integer = 0 To regroupFieldList.Count - 1
											' A loaded field counts as present when the names
											' match ignoring case and the entry's file is empty,
											' or equals the loaded field's correlation or its file
											' number as text; for example, file 2 matches a field
											' from the second FROM entry.
											If fld.fldName.Equals(regroupFieldList(gfldCnt).fieldName, StringComparison.CurrentCultureIgnoreCase) Then
												If Not String.IsNullOrEmpty(fld.fldFileName) Then
													If fld.fldFileName.Equals(regroupFieldList(gfldCnt).fileCorrelation, StringComparison.CurrentCultureIgnoreCase) = True OrElse fld.fldFileName.Equals(regroupFieldList(gfldCnt).fileNum.ToString, StringComparison.CurrentCultureIgnoreCase) Then
														bFieldFound = True
														Exit For
													End If
												Else
													bFieldFound = True
													Exit For
												End If
											End If
										Next gfldCnt
										If bFieldFound = False Then
											fld.fldRequired = True
											output = True
										End If
									End If
								End If
							End If

						Case LCase(fld.fldAliasName), LCase(fld.fldAltName)
							If fld.fldRequired = False Then
								fld.fldRequired = True
								output = True
							End If
					End Select
				Next i
			End If
		Next lpCnt
		Return output
	End Function

	''' <summary>
	''' Turns parsed column references into two parallel arrays starting at 0. QTY.T1 splits at the
	''' first dot into QTY and T1; without a dot, or with the dot in first place, the whole text is
	''' the field and the reference is empty. The arrays get one slot more than there are entries,
	''' and checkFieldDependency skips the Nothing left in it.
	''' </summary>
	Private Sub getColumnRefs(ByRef Exp As String, ByRef vFlds() As Object, ByRef vRefs() As Object, ByRef BooleanCheckFlag As Boolean, _
	 ByRef obj As SEQUELobject)

		Dim tmpArray() As String
		Dim ColumnList() As String
		Dim i As Integer
		Dim p As Integer
		Dim tmpStr As String

		tmpArray = obj.parseExpressionColumnRefs(Exp, BooleanCheckFlag)
		i = safeUbound(tmpArray) - 1
		ReDim vFlds(i)
		ReDim vRefs(i)
		For Ctr As Integer = 1 To i
			ColumnList = tmpArray(Ctr).Split(vbTab)
			tmpStr = ColumnList(SEQUELobject.ParseType.Column)

			p = tmpStr.IndexOf("."c)
			If p > 0 Then
				vFlds(Ctr - 1) = tmpStr.Substring(0, p)
				vRefs(Ctr - 1) = tmpStr.Substring(p + 1)
			Else
				vFlds(Ctr - 1) = tmpStr
				vRefs(Ctr - 1) = ""
			End If
		Next Ctr
	End Sub

	''' <summary>
	''' Follows the derived expressions of required SELECT entries from the last index down, passing
	''' each entry's own index so the grouping rule checks that entry. An entry flagged during the
	''' pass is visited only if its index is below the current one.
	''' </summary>
	Private Sub checkAllRequiredFields(ByVal tmpViewObj As SEQUELobject, ByVal lst As IList(Of SelectFieldType), ByVal regroupFieldList As IList(Of GroupFieldType))
		Dim i As Integer
		Dim tmpField As SelectFieldType

		For i = lst.Count - 1 To 0 Step -1
			tmpField = lst(i)
			If tmpField.fldRequired = True AndAlso Len(tmpField.fldDerived) > 0 Then
				checkFieldDependency(tmpViewObj, lst, regroupFieldList, tmpField.fldDerived, False, i)
			End If
		Next i
	End Sub

	''' <summary>
	''' Shows the field selection dialog and calls CreateRegroupQuery when the user picks something.
	''' The list offers SELECT entries matched in the old GROUP BY first, marked with a leading &gt;
	''' and a trailing tab, then the loaded file fields allowed by the connection's dynamic filters.
	''' Index 0 of the filter array is not a filter, so dynamicFields is the count of real ones.
	''' </summary>
	Private Sub ShowSelectFromList(ByVal tmpViewObj As SEQUELobject, ByVal passRecordValues As Boolean, ByVal grdView As IRegroupGrid, _
	 ByVal inDashboard As Boolean, ByVal graphForm As IFrmGrapher)
		Dim frmSelectItems_Renamed As frmSelectFromList
		Dim count As Integer
		Dim dynamicFilters() As String
		Dim dynamicFields As Integer
		Dim process As Boolean = True

		dynamicFilters = tmpViewObj.SEQUELconnection.DynamicFilterFields
		dynamicFields = dynamicFilters.Length - 1

		frmSelectItems_Renamed = New frmSelectFromList
		With frmSelectItems_Renamed
			.listType = frmSelectFromList.enum_ListType.regroup_e
			count = RegroupFieldList.Count
			If count = 0 Then
				MsgBox("ViewPoint was unable to get a field list from the View.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
			Else
				' The loop repeats only after the filter has been cleared by setting dynamicFields
				' to 0, which then lists every loaded field.
				Do
					Dim fieldList As New List(Of String)
					Dim filteredList As New List(Of Boolean)

					'Strip out derived fields that were turned off when merging the field list
					'We'll add these back in, to offer them as an option for flexible totals
					ShowSelectFromListCheckDerived(fieldList, filteredList)
					'Strip out fields that aren't on the View
					'if the user filtered on specific fields
					ShowSelectFromListCheckFields(dynamicFilters, dynamicFields, count, fieldList, filteredList)
					If fieldList.Count > 0 Then
						.objlist = fieldList.ToArray
						.objfilterlist = filteredList.ToArray
						.lblInstruct.Text = "Select field(s) to group by"
						If passRecordValues = True Then
							.Text = "Show details"
						Else
							.Text = "Regroup"
						End If
						RaiseCursorReset(EventArgs.Empty)
						.selectedObject = ""
						.ShowDialog()
						' The dialog returns its selections in selectedObject, which
						' CreateRegroupQuery splits at carriage returns; an empty value builds no
						' query.
						If Len(.selectedObject) > 0 Then
							CreateRegroupQuery(inDashboard, _regroupFieldList.ToArray, _selectFieldList.ToArray, fNumber, grdView, tmpViewObj, .selectedObject, passRecordValues, graphForm)
						End If
						process = True
						' From here on, later RegroupData calls reuse the loaded file fields.
						_regroupDoneOnce = True
					Else
						' With nothing to list, the first run asks whether to drop the filter,
						' while later runs drop it without asking.
						Select Case True
							Case _regroupDoneOnce = False
								RaiseCursorReset(EventArgs.Empty)
								If MsgBox("All fields are filtered.  Would you like to view the complete list?", MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore) = MsgBoxResult.Yes Then
									process = False
									dynamicFields = 0
								Else
									process = True
								End If

							Case Else
								RaiseCursorReset(EventArgs.Empty)
								process = False
								dynamicFields = 0
						End Select
					End If
				Loop Until process
			End If
		End With
		frmSelectItems_Renamed.Dispose()
		frmSelectItems_Renamed = Nothing
	End Sub

	''' <summary>
	''' Adds each loaded field whose name matches a dynamic filter, ignoring case, or every field
	''' when there are no filters, keeping display names and filtered flags in step.
	''' </summary>
	Private Sub ShowSelectFromListCheckFields(ByVal dynamicFilters() As String, ByVal dynamicFilterCount As Integer,
		ByVal selectCount As Integer, ByVal displayList As List(Of String), ByVal filterList As List(Of Boolean))

		For index As Integer = 0 To selectCount - 1
			Dim fld As GroupFieldType = _regroupFieldList(index)
			Dim bFieldFound As Boolean = False
			If dynamicFilterCount = 0 Then
				bFieldFound = True
			Else
				For filterCount As Integer = 1 To dynamicFilterCount
					If dynamicFilters(filterCount).Equals(fld.fieldName, StringComparison.CurrentCultureIgnoreCase) Then
						bFieldFound = True
						Exit For
					End If
				Next filterCount
			End If
			If bFieldFound = True Then
				displayList.Add(fld.displayField)
				filterList.Add(fld.fieldFiltered)
			End If
		Next index
	End Sub

	''' <summary>
	''' Offers SELECT entries flagged neither grouping nor required, which are those matched in the
	''' old GROUP BY. The &gt; prefix and tab suffix let CreateRegroupQuery tell them apart from
	''' file fields.
	''' </summary>
	Private Sub ShowSelectFromListCheckDerived(ByVal displayList As List(Of String), ByVal filterList As List(Of Boolean))
		Dim fld As SelectFieldType
		Dim nm As String

		For i As Integer = 0 To SelectFieldList.Count - 1
			fld = SelectFieldList(i)
			If Not fld.fldGrouping AndAlso Not fld.fldRequired Then
				nm = String.Format(">{0}{1}", fld.displayName, vbTab)
				displayList.Add(nm)
				filterList.Add(False)
			End If
			fld = Nothing
		Next
	End Sub

	Public Sub CreateRegroupQuery(ByVal inDashboard As Boolean, ByVal regroupFieldList() As GroupFieldType, ByVal SelectFieldList() As SelectFieldType, _
	 ByVal fNumber As Integer, ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject, ByVal lst As String, ByVal passRecordValues As Boolean)
		CreateRegroupQuery(inDashboard, regroupFieldList, SelectFieldList, fNumber, grdView, tmpViewObj, lst, passRecordValues, Nothing)
	End Sub

	''' <summary>
	''' Builds the regrouped statement in a new View object copied from the view and raises
	''' DisplaySEQUELObject with it. The selections in lst decide the new grouping columns, and each
	''' old SELECT column stays or goes by its flags. With passRecordValues, the current row's
	''' values become extra WHERE conditions.
	''' </summary>
	Public Sub CreateRegroupQuery(ByVal inDashboard As Boolean, ByVal regroupFieldList() As GroupFieldType, ByVal SelectFieldList() As SelectFieldType, _
	 ByVal fNumber As Integer, ByVal grdView As IRegroupGrid, ByVal tmpViewObj As SEQUELobject, ByVal lst As String, ByVal passRecordValues As Boolean, ByVal gph As IFrmGrapher)
		Dim fileFieldQual As Boolean = True
		If tmpViewObj.Syntax = STR_SEQUEL Then
			fileFieldQual = CBool(Utility.GetQualificationPref())
		End If

		Dim regroupW, regroupG, regroupOrder As String
		Dim passWhere As String
		Dim tmpSort As String
		Dim tmpHaving As String
		Dim tmpColHdg As String
		Dim tmpValue As String
		Dim tmpArray() As String
		Dim tmpArray2() As String
		Dim field2 As String
		Dim fileNotArray() As String
		Dim tmpView As SEQUELobject
		Dim graphColumn As String

		Dim Cnt As Integer
		Dim newSELECT As String
		Dim preSELECT As String
		Dim fieldName, fieldFile As String
		Dim selectName, selectFile As String
		Dim tmpStr As String
		Dim firstDisplayFieldPos As Integer
		Dim lastSELECT, lastG As Integer
		Dim lastF As Integer
		Dim FieldArray() As String = Nothing
		Dim fullyQualify As Boolean
		Dim dispArgs As DisplayObjectEventArgs
		Dim FullyQualifyList() As Boolean
		Dim oldSELECT() As String

		' The copy runs from the merged statement with SELECT Distinct removed ignoring case;
		' _regroupFileList is rebuilt from it so later qualification checks use the copy's FROM
		' list.
		tmpView = tmpViewObj.SEQUELconnection.SEQUELobjects.Add(Nothing, Nothing, SEQUELobject.ObjectTypeEnum.View)
		CopyFacade.CopySEQUELObject(tmpView, tmpViewObj)
		tmpSort = tmpViewObj.sqlStmtMerged()
		tmpSort = Replace(tmpSort, "SELECT Distinct ", "SELECT ", , , vbTextCompare)
		tmpView.sqlStmt = tmpSort
		_regroupFileList = getFileList(tmpView)
		graphColumn = ""
		Dim colStart As Integer
		Dim colspan As Integer
		' When the graph covers all rows, the name of the column at colStart + 1 and the column
		' span are kept so the position can be found again in the new view.
		If gph IsNot Nothing Then
			If gph.DataSourceRange.AllRows = True Then
				'Get the first column name
				colStart = gph.DataSourceRange.ColStart
				Dim colEnd As Integer = gph.DataSourceRange.ColEnd
				graphColumn = tmpViewObj.SEQUELcolumns(colStart + 1, False).ColumnName
				colspan = colEnd - colStart
			End If
		End If
		fullyQualify = True
		' Names stay unqualified only for STR_SEQUEL databases whose last loaded file number is 1
		' or less.
		If tmpViewObj.DataBase = STR_SEQUEL And fNumber <= 1 Then fullyQualify = False
		tmpArray2 = lst.Split(vbCr)
		'regroupW contains the list of fields to regroup on (SELECT clause)
		'regroupG contains the list of fields to regroup on (GROUP BY clause)
		'regroupOrder contains the list of fields to sort on (ORDER BY clause)
		regroupW = ""
		regroupG = ""
		regroupOrder = ""
		Dim fldSelected As Boolean
		' Entries containing a tab came from ShowSelectFromListCheckDerived: the > and tab are
		' stripped and the matching SELECT entry is forced required. Other entries are display
		' names of loaded fields, added to the new SELECT, GROUP BY and ORDER BY lists.
		For fieldx As Integer = 0 To tmpArray2.Length - 1
			If tmpArray2(fieldx).IndexOf(vbTab) >= 0 Then
				Dim testField As String = tmpArray2(fieldx).Substring(1)
				testField = testField.Replace(vbTab, "")
				For selectx As Integer = 0 To _selectFieldList.Count - 1
					If testField.Equals(SelectFieldList(selectx).displayName, StringComparison.CurrentCultureIgnoreCase) Then
						fldSelected = True
						SelectFieldList(selectx).fldRequired = True
						Exit For
					End If
				Next selectx
			Else
				fldSelected = True
				' Example: picking CUSNO from file 2 with correlation T2 in a non-STR_SEQUEL
				' database adds T2.CUSNO to all three lists, because fullyQualify is True and
				' qualifyFieldName gives file.field there.
				For groupx As Integer = 0 To _regroupFieldList.Count - 1
					If tmpArray2(fieldx).Equals(regroupFieldList(groupx).displayField, StringComparison.CurrentCulture) Then
						regroupFieldList(groupx).fieldSelected = True
						If regroupW.Length > 0 Then
							regroupW = regroupW & ", "
							regroupG = regroupG & ", "
							regroupOrder = regroupOrder & ", "
						End If
						If regroupFieldList(groupx).fileCorrelation <> "" Then
							regroupW = String.Format("{0}{1}", regroupW, qualifyFieldName(fileFieldQual, tmpViewObj, regroupFieldList(groupx).fieldName, regroupFieldList(groupx).fileCorrelation, CShort(regroupFieldList(groupx).fileNum), fullyQualify))
						Else
							regroupW = String.Format("{0}{1}", regroupW, qualifyFieldName(fileFieldQual, tmpViewObj, regroupFieldList(groupx).fieldName, regroupFieldList(groupx).filename, CShort(regroupFieldList(groupx).fileNum), fullyQualify))
						End If
						If tmpViewObj.DataBase = STR_SEQUEL Then
							regroupG = String.Format("{0}{1}", regroupG, regroupFieldList(groupx).fieldName)
							regroupOrder = String.Format("{0}{1}", regroupOrder, regroupFieldList(groupx).fieldName)
						Else
							If regroupFieldList(groupx).fileCorrelation.Length > 0 Then
								regroupG = String.Format("{0}{1}.{2}", regroupG, regroupFieldList(groupx).fileCorrelation, regroupFieldList(groupx).fieldName)
								regroupOrder = String.Format("{0}{1}.{2}", regroupOrder, regroupFieldList(groupx).fileCorrelation, regroupFieldList(groupx).fieldName)
							Else
								regroupG = String.Format("{0}{1}.{2}", regroupG, regroupFieldList(groupx).filename, regroupFieldList(groupx).fieldName)
								regroupOrder = String.Format("{0}{1}.{2}", regroupOrder, regroupFieldList(groupx).filename, regroupFieldList(groupx).fieldName)
							End If
						End If
					Else
						regroupFieldList(groupx).fieldSelected = False
					End If
				Next groupx
			End If
		Next fieldx
		' fldSelected is set by any plain entry and by any tabbed entry that matched a SELECT
		' entry.
		If fldSelected = False Then
			MsgBox("You must select at least one field to regroup on.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ViewPoint")
			Return
		End If

		' Run again because the dialog may have forced derived entries to required.
		checkAllRequiredFields(tmpViewObj, SelectFieldList, regroupFieldList)

		' Arrays from the copy, each from index 1: old GROUP BY, old SELECT and old ORDER BY
		' entries; FullyQualifyList marks which ORDER BY entries survive.
		tmpArray = tmpView.SQLclauseArray(SQLClauseType.clgroup)
		lastF = safeUbound(tmpArray) - 1
		oldSELECT = tmpView.SQLclauseArray(SQLClauseType.clselect)
		lastSELECT = safeUbound(oldSELECT) - 1
		fileNotArray = tmpView.SQLclauseArray(SQLClauseType.clorder)
		lastG = safeUbound(fileNotArray) - 1
		ReDim FullyQualifyList(lastG)

		firstDisplayFieldPos = 0
		'passWhere will be the values to display (in WHERE format)
		passWhere = ""
		tmpHaving = ""
		preSELECT = ""
		' For each old SELECT column this decides whether it stays in the statement, adds it to
		' GROUP BY when it was grouped before and is still needed, and with passRecordValues adds
		' a condition on its current value. fldSel takes entry Cnt - 1 of _selectFieldList for
		' column Cnt, so that list must line up with the old SELECT.
		For Cnt = 1 To lastSELECT
			FieldArray = oldSELECT(Cnt).Split(vbTab)

			Dim excludeRequired As Boolean
			' Columns whose derived expression starts with WDATA( don't count toward
			' firstDisplayFieldPos, the grid column used for the heading below.
			If StrComp(Left(Trim(FieldArray(11)), 6), "WDATA(", CompareMethod.Text) = 0 Then
				excludeRequired = True
			Else
				firstDisplayFieldPos = firstDisplayFieldPos + 1
				excludeRequired = False
			End If

			selectFile = FieldArray(0)
			selectName = FieldArray(1)
			CheckFieldQualification(selectName, selectFile)

			tmpValue = FieldArray(3)
			field2 = FieldArray(10)
			're-evaluate the required status, and if a required field is already
			'position based field, add the correct sel_ value to the group by...
			Dim excludeField As Boolean = False
			Dim fldSel As SelectFieldType = _selectFieldList(Cnt - 1)
			' Compares this column with each old GROUP BY entry; only entries with no file part,
			' or the same file part, are considered.
			For Cntx = 1 To lastF
				fieldName = ""
				fieldFile = ""
				If InStr(tmpArray(Cntx), vbTab, CompareMethod.Binary) > 0 Then
					tmpArray2 = Split(tmpArray(Cntx), vbTab)
					fieldFile = tmpArray2(0)
					fieldName = tmpArray2(1)
					CheckFieldQualification(fieldName, fieldFile)
					If fieldName = Nothing Then
						fieldName = fieldFile
						fieldFile = ""
					End If
				Else
					fieldName = tmpArray(Cntx)
				End If
				'If we pick up a numeric value for a fieldfile, then GroupFacade
				'must be trying to avoid an ambiguous name, and using SEL_x
				'references instead, so convert the number to text to avoid the
				'IsInteger portion of the check at the end
				If IsInteger(fieldFile) Then
					fieldFile = Val(fieldFile).ToString
				End If
				If fieldFile = Nothing Or StrComp(fieldFile, selectFile, CompareMethod.Text) = 0 Then
					'We can't assume the negation, since the positional variables aren't fully qualified/fieldNotted...
					'So, in this case, check the DerivedName as the first criteria...
					If StrComp(fieldName, Trim(fldSel.fldDerived), CompareMethod.Text) = 0 Then
						excludeField = True
					ElseIf StrComp(fieldName, selectName, CompareMethod.Text) = 0 _
					 Or StrComp(fieldName, tmpValue, CompareMethod.Text) = 0 _
					 Or StrComp(fieldName, field2, CompareMethod.Text) = 0 Then

						' A matched column stays if it is required. With passRecordValues, a
						' displayed column that was in the GROUP BY stays hidden if derived and is
						' otherwise dropped, its value moving into the WHERE. Any other matched
						' column is dropped.
						If fldSel.fldRequired = True Then
							excludeField = False
						ElseIf passRecordValues = True And excludeRequired = False And fldSel.fldGrouping = False Then
							If Len(fldSel.fldDerived) > 0 Then
								excludeField = False
								fldSel.fldHidden = True
							Else
								excludeField = True
							End If
						Else
							excludeField = True
						End If
						If Not excludeField Then
							' The GROUP BY term prefers the alternate name, then the alias, then
							' the field name, qualified by file only for STR_LOCALSYS.
							If Len(tmpValue) > 0 Then
								If Len(regroupG) > 0 Then
									regroupG = String.Format("{0}, ", regroupG)
								End If
								regroupG = String.Format("{0}{1}", regroupG, tmpValue)
							ElseIf Len(field2) > 0 Then
								If Len(regroupG) > 0 Then
									regroupG = String.Format("{0}, ", regroupG)
								End If
								regroupG = String.Format("{0}{1}", regroupG, field2)
							Else
								If Len(regroupG) > 0 Then
									regroupG = regroupG & ", "
								End If
								If tmpViewObj.DataBase = STR_LOCALSYS And fieldFile <> Nothing Then
									regroupG = String.Format("{0}{1}.{2}", regroupG, fieldFile, selectName)
								Else
									regroupG = String.Format("{0}{1}", regroupG, selectName)
								End If
							End If
						End If
					End If
				End If
			Next Cntx
			If passRecordValues = True And excludeRequired = False And fldSel.fldGrouping = False Then
				If Len(passWhere) > 0 Then
					passWhere = String.Format("{0} AND ", passWhere)
					tmpHaving = String.Format("{0} AND ", tmpHaving)
				End If
				'This is the values displayed by the cursor, in the same order as the 
				'flat files are read in...
				'We need to generate a WHERE that includes the displayed values 
				'back into the model...
				If Len(fldSel.fldDerived) > 0 Then
					If tmpViewObj.Syntax = STR_SEQUEL Then
						passWhere = String.Format("{0}{1}=", passWhere, fldSel.fldAltName)
					Else
						passWhere = String.Format("{0}{1}=", passWhere, fldSel.fldDerived)
					End If
				Else
					passWhere = String.Format("{0}{1}=", passWhere, ColumnNameFacade.QualifyName(selectName, selectFile, fileFieldQual))
				End If
				' The grid heading in row 0 of the column, with line breaks and repeated spaces
				' collapsed, labels the condition in the view's text, e.g. Customer number=1234.
				tmpColHdg = grdView.CellAt(0, firstDisplayFieldPos)
				tmpColHdg = tmpColHdg.Replace(vbCr, " ")
				tmpColHdg = tmpColHdg.Replace(vbLf, " ")
				tmpColHdg = CompressWhiteSpace(tmpColHdg)

				tmpColHdg = tmpColHdg.Trim

				tmpHaving = String.Format("{0}{1}=", tmpHaving, tmpColHdg)

				With tmpViewObj.SEQUELcolumns(Cnt, True)
					tmpColHdg = .ColumnValue
					tmpHaving = tmpHaving & tmpColHdg
					If .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_DATE Then
						tmpColHdg = DataTypeFacade.SetValidDate(tmpViewObj, tmpColHdg)
					End If
					' Character, varchar, date and open values are quoted after FixQuotes; packed,
					' binary, zoned and float values have editing removed; other types go in
					' unchanged.
					If .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR _
					 OrElse .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR _
					 OrElse .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_DATE _
					 OrElse .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_OPEN Then
						tmpColHdg = String.Format("'{0}'", Utility.FixQuotes(tmpColHdg))
					ElseIf .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED _
					 Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY _
					 Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED _
					 Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT Then
						tmpColHdg = Utility.RemoveEditing(tmpColHdg)
					End If
				End With
				passWhere = String.Format("{0}{1}", passWhere, tmpColHdg)
			End If
			' Kept columns go into preSELECT as 1-based positions, with a * on hidden derived
			' ones, which BuildNewSELECT wraps in WDATA(). Any ORDER BY entry naming the column is
			' marked to be kept.
			If excludeField = False Then
				If Not String.IsNullOrEmpty(preSELECT) Then preSELECT &= ", "
				If Not String.IsNullOrEmpty(fldSel.fldDerived) AndAlso fldSel.fldSelected = False AndAlso fldSel.fldHidden = True Then preSELECT &= "*"
				preSELECT &= Cnt

				If String.IsNullOrEmpty(tmpView.SQLclause(SQLClauseType.clorder)) = False Then
					For cnt2 As Integer = 1 To lastG
						FieldArray = fileNotArray(cnt2).Split(vbTab)
						If Len(FieldArray(0)) > 0 Then
							If FieldArray(0).Equals(selectName, StringComparison.CurrentCulture) OrElse
							 FieldArray(0).Equals(tmpValue, StringComparison.CurrentCulture) OrElse
							 FieldArray(0).Equals(field2, StringComparison.CurrentCulture) OrElse
							 FieldArray(0).Equals(selectFile, StringComparison.CurrentCulture) Then
								FullyQualifyList(cnt2) = True
								Exit For
							End If
						End If
					Next cnt2
				End If
			End If
		Next Cnt
		' Surviving ORDER BY entries follow the new grouping columns, each formed from its first
		' three tab-separated parts joined with spaces. Without an old ORDER BY the new statement
		' gets none, not even for the grouping columns.
		If String.IsNullOrEmpty(tmpView.SQLclause(SQLClauseType.clorder)) = False Then
			For Cnt2 As Integer = 1 To lastG
				FieldArray = fileNotArray(Cnt2).Split(vbTab)
				If FullyQualifyList(Cnt2) Then
					If String.IsNullOrEmpty(regroupOrder) = False Then regroupOrder &= ", "
					regroupOrder &= String.Format("{0} {1} {2}", FieldArray(0), FieldArray(1), FieldArray(2))
				End If
			Next Cnt2
		Else
			regroupOrder = ""
		End If

		fieldName = ""
		' BuildNewSELECT does not assign its third argument, so fieldName stays empty and the
		' statement starts with the new grouping columns, followed by the kept old columns.
		newSELECT = BuildNewSELECT(tmpViewObj, preSELECT, fieldName, SelectFieldList)

		tmpSort = "SELECT " & fieldName
		If Not String.IsNullOrEmpty(fieldName) Then tmpSort = tmpSort & ","
		tmpSort = tmpSort & regroupW
		If Not String.IsNullOrEmpty(newSELECT) AndAlso Not String.IsNullOrEmpty(regroupW) Then
			tmpSort = tmpSort & ", "
		End If
		tmpSort = tmpSort & newSELECT

		tmpSort = String.Format("{0} {1}", tmpSort, tmpView.SQLclause(SQLClauseType.clfrom))
		tmpSort = String.Format("{0} {1}", tmpSort, tmpView.SQLclause(SQLClauseType.cljoin))
		If tmpView.SQLclause(SQLClauseType.clwhere).Length > 0 Then
			' The old condition is wrapped in parentheses so the appended AND terms apply to all
			' of it, e.g. WHERE (A=1 OR B=2) AND T1.CUSNO='X'.
			tmpSort = String.Format("{0} {1}", tmpSort, Replace(tmpView.SQLclause(SQLClauseType.clwhere), "WHERE ", "WHERE (", 1, 1, CompareMethod.Text) & ")")
		End If
		If Len(passWhere) > 0 Then
			If Len(tmpView.SQLclause(SQLClauseType.clwhere)) > 0 Then
				tmpSort = String.Format("{0} AND {1}", tmpSort, passWhere)
				tmpHaving = String.Format("Where... AND {0}", tmpHaving)
			Else
				tmpSort = String.Format("{0} WHERE {1}", tmpSort, passWhere)
				tmpHaving = String.Format("Where {0}", tmpHaving)
			End If
		End If

		tmpSort = String.Format("{0} GROUP BY {1}", tmpSort, regroupG)
		' The old HAVING is dropped when filtering to one record.
		If passRecordValues = False Then
			tmpSort = String.Format("{0} {1}", tmpSort, tmpView.SQLclause(SQLClauseType.clhaving))
		End If
		If Len(regroupOrder) > 0 Then
			tmpSort = String.Format("{0} ORDER BY {1}", tmpSort, regroupOrder)
		End If
		tmpStr = String.Format("Starting SQL: {0}", tmpView.sqlStmt)
		VPConnector.DebugPrint(tmpStr, True)
		tmpStr = String.Format("Regroup SQL:  {0}", tmpSort)
		VPConnector.DebugPrint(tmpStr, True)

		tmpView.sqlStmt = tmpSort
		' Execution date formats *USA, *EUR, *ISO and *JIS are switched to *JOB, and the separator
		' with them.
		If tmpView.ExecDateFmtA = "*USA" OrElse tmpView.ExecDateFmtA = "*EUR" _
		 OrElse tmpView.ExecDateFmtA = "*ISO" OrElse tmpView.ExecDateFmtA = "*JIS" Then
			tmpView.ExecDateFmtA = "*JOB"
			tmpView.ExecDateSepA = "*JOB"
		End If
		' ObjectText holds the record-value description, or Grouped by followed by the raw
		' selections.
		If passRecordValues = False Then tmpHaving = String.Format("Grouped by {0}", lst)
		tmpView.ObjectText = tmpHaving

		tmpView.RunUsingSQL = True
		tmpView.RepeatableRun = False
		_newView = tmpView

		' The graph column is looked up by name in the new view; if it is missing, colStart stays
		' 0.
		If Len(graphColumn) > 0 Then 'was graphing
			colStart = Nothing
			Try
				colStart = tmpView.SEQUELcolumns(graphColumn, False).ResultIndex
			Catch ex As Exception '(COL_NOT_FOUND)
			End Try
		End If

		dispArgs = New DisplayObjectEventArgs
		With dispArgs
			.NewSEQUELobject = tmpView
			.GraphColumn = colStart
			.GraphColCnt = colspan
			.RegroupView = True
		End With
		RaiseDisplaySEQUELObject(dispArgs)
	End Sub

	''' <summary>
	''' Lists each FROM entry's correlation name, or its file name when it has none, at indexes 1
	''' and up; index 0 stays Nothing.
	''' </summary>
	Private Function getFileList(ByRef tmpObj As SEQUELobject) As String()
		Dim FieldList() As String
		Dim FromClause() As String
		Dim fileList() As String

		FromClause = tmpObj.SQLclauseArray(SQLClauseType.clfrom)
		Dim safeU As Integer = safeUbound(FromClause) - 1
		ReDim fileList(safeU)
		For Cnt1 As Integer = 1 To safeU
			FieldList = FromClause(Cnt1).Split(vbTab)
			fileList(Cnt1) = FieldList(SEQUELobject.FromType.Correlation)
			If fileList(Cnt1) = Nothing Then
				fileList(Cnt1) = FieldList(SEQUELobject.FromType.file)
			End If
		Next
		Return fileList
	End Function

	''' <summary>
	''' Formats a field reference for the new SELECT. Non-STR_SEQUEL databases use file.field. For
	''' STR_SEQUEL, the global qualifier style and the user's preference decide, except that a
	''' quoted file name under style 1 switches to style 2 without qualification, giving
	''' field.number such as QTY.3.
	''' </summary>
	Private Function qualifyFieldName(ByRef fileFieldQual As Boolean, ByRef tmpViewObj As SEQUELobject, ByRef fldName As String, ByRef filename As String, _
	 ByRef FileNumber As Short, ByRef fullyQualify As Boolean) As String
		Dim returnValue As String
		Dim localFileFieldQualifier As Short
		Dim localFileFieldQualification As Boolean

		returnValue = ""
		If tmpViewObj.DataBase = STR_SEQUEL Then
			localFileFieldQualifier = Utility.FieldQualifier
			localFileFieldQualification = fileFieldQual
			If localFileFieldQualifier = 1 _
			 AndAlso (InStr(filename, """", CompareMethod.Binary) > 0 Or InStr(filename, "'", CompareMethod.Binary) > 0) Then
				localFileFieldQualifier = 2
				localFileFieldQualification = False
			End If
		Else
			localFileFieldQualifier = 1
			localFileFieldQualification = True
		End If
		' And binds before Or: the bare name is used when fullyQualify is False, or when the file
		' name is empty and the number is 0.
		If Len(filename) = 0 And FileNumber = 0 Or fullyQualify = False Then
			returnValue = fldName
		Else
			If localFileFieldQualification = True Then
				Select Case localFileFieldQualifier
					Case 0 'no qualifier
						returnValue = fldName
					Case 1 'file."record"
						returnValue = filename & "." & fldName
					Case 2 'file."record"(label)
						returnValue = filename & "." & fldName
				End Select
			Else
				Select Case localFileFieldQualifier
					Case 0 'no qualifier
						returnValue = fldName
					Case 1 '"record".file
						returnValue = fldName & "." & filename
					Case 2 '"record"(label).file(#)
						returnValue = fldName & "." & CStr(FileNumber)
				End Select
			End If
		End If
		Return returnValue
	End Function

	''' <summary>
	''' Rebuilds the kept part of the old SELECT clause. keepList holds 1-based positions, where a
	''' leading * asks for the derived expression to be wrapped in WDATA(). The output keeps the old
	''' SELECT order. Example: keep list 1, *3 over A, B, C+D, with C+D derived on entry 2, gives A,
	''' WDATA(C+D).
	''' </summary>
	Private Function BuildNewSELECT(ByRef tmpViewObj As SEQUELobject, ByRef keepList As String, ByRef preSELECT As String, ByRef lst() As SelectFieldType) As String
		Dim tmpArray(), tmpKeepArray() As String
		Dim tmpField As String
		Dim i As Integer
		Dim tmpStr As String = ""
		Dim tmpSelect As String
		Dim tmpNum As Short
		Dim bln As Boolean
		Dim tmpField2 As String

		tmpKeepArray = keepList.Split(","c)
		' Drops the SELECT keyword. The split is done on a copy with quoted strings cleared, and
		' each piece's length then cuts the same span out of the original text, so commas inside
		' literals don't split a column.
		tmpSelect = tmpViewObj.SQLclause(SQLClauseType.clselect).TrimStart.Substring(6).Trim
		tmpArray = ClearQuotedStrings(tmpSelect, "", True, True).Split(","c)
		i = 1
		For loopCnt As Integer = 0 To UBound(tmpArray)
			tmpArray(loopCnt) = Mid(tmpSelect, i, Len(tmpArray(loopCnt)))
			i = i + Len(tmpArray(loopCnt)) + 1
			tmpArray(loopCnt) = Trim(tmpArray(loopCnt))
			For KeepCnt As Integer = 0 To UBound(tmpKeepArray)
				tmpField2 = Trim(tmpKeepArray(KeepCnt))
				bln = False
				If Left(tmpField2, 1) = "*" Then
					bln = True
					tmpNum = CShort(Math.Abs(CDbl(Mid(tmpField2, 2))))
				ElseIf Not String.IsNullOrEmpty(tmpField2) Then
					tmpNum = CShort(Math.Abs(CDbl(tmpField2)))
				Else
					tmpNum = 0
				End If

				tmpField = tmpArray(loopCnt)
				If bln Then
					' lst is indexed by the same position as the SELECT piece, so the SELECT field
					' list must line up with the clause.
					tmpField = Replace(tmpField, Trim(lst(loopCnt).fldDerived), "WDATA(" & lst(loopCnt).fldDerived & ")", 1, 1, CompareMethod.Text)
				End If
				If loopCnt + 1 = tmpNum Then
					If Len(tmpStr) > 0 Then
						tmpStr = tmpStr & ", "
					End If
					tmpStr = tmpStr & tmpField
					Exit For
				End If
			Next
		Next

		Return tmpStr
	End Function

	''' <summary>
	''' Normalizes a file and field pair in place. A numeric field name swaps with the file, and an
	''' empty field name takes the file's value and leaves the file empty. A numeric file part is
	''' normalized by Val, e.g. 02 to 2, and taken as a file position. Otherwise the file part is
	''' checked against _regroupFileList, and if only the field name is found there the two are
	''' swapped.
	''' </summary>
	Private Sub CheckFieldQualification(ByRef fldName As String, ByRef fldFile As String)
		Dim filenameFieldReversed As Boolean
		Dim tmpName As String
		Dim tmpVar As String

		filenameFieldReversed = False
		If IsNumeric(fldName) Then 'between WP and ODBC, the field and the filename sometimes got reversed.
			tmpVar = fldFile
			fldFile = fldName
			fldName = tmpVar
		End If
		If fldName.Length = 0 Then fldName = fldFile : fldFile = ""

		If Len(fldFile) = 0 Then Return

		If IsInteger(fldFile) Then
			fldFile = Val(fldFile).ToString
			filenameFieldReversed = True
		ElseIf Len(fldFile) > 0 Then
			filenameFieldReversed = False
			For x As Integer = 1 To _regroupFileList.Length - 1
				If fldFile.Equals(_regroupFileList(x), StringComparison.CurrentCultureIgnoreCase) Then
					filenameFieldReversed = True
					Exit For
				End If
			Next x

			If filenameFieldReversed = False Then
				For x As Integer = 1 To _regroupFileList.Length - 1
					If fldName.Equals(_regroupFileList(x), StringComparison.CurrentCultureIgnoreCase) Then
						VPConnector.DebugPrint("Qualifier appears backwards, swapping File.Field / Field.File reference", True)
						tmpName = fldName
						fldName = fldFile
						fldFile = tmpName
						filenameFieldReversed = True
						VPConnector.DebugPrint("Field=" & fldName & " - File=" & fldFile, True)
						Exit For
					End If
				Next x
			End If
			If filenameFieldReversed = False Then
				VPConnector.DebugPrint("Unable to find file reference for field=" & fldName & " - file=" & fldFile, True)
			End If
		End If

	End Sub
End Class
End Namespace
