' Reads the parsed SQL of a view object and turns its select, from, join, where, group by, having
' and order by clauses into lists of clause-information objects for callers of IViewFormatAdaptor.
' Each clause comes from SQLclauseArray as rows of tab-separated text; every reader skips element
' 0, and each list is built on first request and cached in a field until FormatObject is set to a
' different object. When a field reference names no file, the fields of the FROM files are fetched
' from the connection: GetFileFields issues a request and pumps messages until the GotFileField
' handler sees the end of the list. GetRegroupSelectionFields combines all of this. It loads every
' file's fields, flags select entries as Grouping/Required against the group by list, and then
' walks the where, having, join and derived expressions to mark the fields they use as Required.
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities
''' <summary>
''' Holds one view object and the clause lists derived from it. Getters that call CheckFormatObject
''' throw when no view object is set; the others use the object directly.
''' </summary>
<CLSCompliant(False)> Public Class ViewFormatAdaptor
    Implements IViewFormatAdaptor
    ''' <summary>
    ''' The view that every clause list is read from; setting it through FormatObject to another
    ''' instance discards all cached lists.
    ''' </summary>
    Private _formatObject As SEQUELobject
    ''' <summary>
    ''' Cached select list built by GetSelectClauseInformation; regroupData replaces it with the
    ''' expanded list, and Grouping/Required flags are set in place on its entries.
    ''' </summary>
    Private _selectFields As IList(Of ISelectClauseInformation)
    ''' <summary>
    ''' Shared by GetParsedFromClause and GetFromClause, so whichever of them runs first decides
    ''' what both return. The first keeps every FROM row as a file entry, while the second turns
    ''' &lt;JOIN&gt; rows into join information on the previous file.
    ''' </summary>
    Private _fromFiles As IList(Of IFromClauseInformation)
    ''' <summary>
    ''' Like the lists around it, each cache stays Nothing until its getter first runs and is reset
    ''' to Nothing when a different view is assigned.
    ''' </summary>
    Private _joins As IList(Of IJoinClauseInformation)
    Private _whereConditions As IList(Of IWhereClauseInformation)
    ''' <summary>
    ''' Also read by CheckForGroupingField, which builds it on demand before comparing select
    ''' entries against it.
    ''' </summary>
    Private _groupBy As IList(Of IGroupByInformation)
    Private _havingClause As IList(Of IHavingClauseInformation)
    Private _orderBy As IList(Of IOrderByClauseInformation)
    ''' <summary>
    ''' Obtained once per instance; it splits a column reference into file and field parts and
    ''' formats column names for the expanded select text.
    ''' </summary>
    Private _columnFormatAdaptor As IColumnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor
    ''' <summary>
    ''' Accumulates the fields of every FROM file fetched so far; fieldInFile and
    ''' CountFieldNameInFiles search it by field name or alias.
    ''' </summary>
    Private _fldList As New List(Of ISelectClauseInformation)
    ''' <summary>
    ''' Every field of every FROM file; rebuilt on each GetRegroupSelectionFields call and read by
    ''' IsFieldInFile during dependency checks.
    ''' </summary>
    Private _regroupFields As IList(Of ISelectClauseInformation)
    ''' <summary>
    ''' Tag sent with each field request so the handler can ignore GotFileField events meant for
    ''' other listeners on the same connection. Masking with Integer.MaxValue clears the sign bit,
    ''' so a hash of -5 becomes 2147483643 and the tag is never negative.
    ''' </summary>
    Private _bogusHandle As Integer = Guid.NewGuid().GetHashCode() And Integer.MaxValue
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the field directly instead of going through the property; on a new instance every
    ''' cache is still Nothing, so there is nothing to reset.
    ''' </summary>
    Public Sub New(ByVal setFormatObject As SEQUELobject)
        Me.New()
        _formatObject = setFormatObject
    End Sub

    Public Property FormatObject() As SEQUELobject Implements IViewFormatAdaptor.FormatObject
        Get
            Return _formatObject
        End Get
        Set(ByVal Value As SEQUELobject)
            ' Assigning the same instance keeps all caches; only a different object clears them.
            ' _regroupFields is not touched here because it is rebuilt on every regroup call.
            If _formatObject IsNot Value Then
                _formatObject = Value
                _selectFields = Nothing
                _fromFiles = Nothing
                _joins = Nothing
                _whereConditions = Nothing
                _groupBy = Nothing
                _havingClause = Nothing
                _orderBy = Nothing
                ' A fresh empty list rather than Nothing, because fieldInFile and
                ' CountFieldNameInFiles iterate it without a null check.
                _fldList = New List(Of ISelectClauseInformation)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the whole select clause, keyword included, with only leading whitespace removed.
    ''' </summary>
    Public Function GetSelectClause() As String Implements IViewFormatAdaptor.GetSelectClause
        CheckFormatObject()
        Return _formatObject.SQLclause(SQLClauseType.clselect).TrimStart
    End Function

    ''' <summary>
    ''' Guard for the getters that need a view; a missing object raises ArgumentNullException, and
    ''' any object type other than View raises NotImplementedException.
    ''' </summary>
    Private Sub CheckFormatObject()
        If _formatObject Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionObjectNull)
        End If
        If _formatObject.ObjectType <> SEQUELobject.ObjectTypeEnum.View Then
            Throw New NotImplementedException(My.Resources.ExceptionViewRequired)
        End If
    End Sub

    Public Function GetSelectFields() As String Implements IViewFormatAdaptor.GetSelectFields
        CheckFormatObject()
        Dim select_clause As String = _formatObject.SQLclause(SQLClauseType.clselect).TrimStart
        Dim select_fields As String = ""
        ' Skips the first six characters, the length of SELECT: "  SELECT A.X, B" becomes "SELECT
        ' A.X, B" after TrimStart, then " A.X, B", then "A.X, B" after Trim. A clause of six
        ' characters or fewer gives "".
        If select_clause.Length > 6 Then
            select_fields = select_clause.Substring(6).Trim
        End If
        Return select_fields
    End Function

    ''' <summary>
    ''' Short form with an empty fill character and remarks cleared; GetExpandedFieldNames and
    ''' ExpandSelectFields use it only so that their comma split ignores commas inside quotes and
    ''' parentheses.
    ''' </summary>
    Public Shared Function ClearQuotedStrings(ByVal sql As String, ByVal clearParenthesis As Boolean) As String
        Return ClearQuotedStrings(sql, "", clearParenthesis, True)
    End Function

    Public Shared Function ClearQuotedStrings(ByVal sql As String, ByVal fillCharacter As String, ByVal clearParenthesis As Boolean, ByVal clearRemarks As Boolean) As String
        Return modCommon.ClearQuotedStrings(sql, fillCharacter, clearParenthesis, clearRemarks)
    End Function

    ''' <summary>
    ''' An asterisk anywhere in the select text, including inside an expression, makes the whole
    ''' list be rebuilt from the expanded column information; otherwise the select text is returned
    ''' as written.
    ''' </summary>
    Public Function GetExpandedSelectFieldNames() As String
        CheckFormatObject()
        Dim select_fields As String
        select_fields = GetSelectFields()
        If select_fields.IndexOf("*"c) > -1 Then
            select_fields = ExpandSelectFieldNames()
        End If
        Return select_fields
    End Function

    ''' <summary>
    ''' Explicit interface member that forwards to the public method of a different name.
    ''' </summary>
    Private Function IViewFormatAdaptor_GetExpandedSelectFields() As String Implements IViewFormatAdaptor.GetExpandedSelectFields
        Return GetExpandedSelectFieldNames()
    End Function

    ''' <summary>
    ''' Joins the names the column adaptor produces for each expanded entry, separated by ", ".
    ''' </summary>
    Private Function ExpandSelectFieldNames() As String
        Dim sb As New System.Text.StringBuilder
        Dim selectFields As IList(Of ISelectClauseInformation) = GetExpandedSelectInfo()

        For Each fieldInfo As ISelectClauseInformation In selectFields
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(_columnFormatAdaptor.GetColumnName(fieldInfo))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' The fields array holds pieces of the cleared text; only their lengths are used to cut the
    ''' matching spans out of the original text. This assumes the cleared text keeps the same length
    ''' and comma positions as the original. Pieces of lengths 1 and 10 give Substring(0, 1), then
    ''' start 2 (length plus one for the comma) and Substring(2, 10), and each span is trimmed
    ''' afterwards.
    ''' </summary>
    Private Shared Sub FindSelectFields(ByVal selectFields As String, ByVal fields() As String)
        Dim currentIndex As Integer = 0
        For colNumber As Integer = 0 To fields.Length - 1
            fields(colNumber) = selectFields.Substring(currentIndex, fields(colNumber).Length)
            currentIndex = currentIndex + fields(colNumber).Length + 1
            fields(colNumber) = fields(colNumber).Trim
        Next
    End Sub

    Private Shared Sub FindNextValidFieldInSelectStatement(ByVal currentSelect As IList(Of ISelectClauseInformation), ByRef existingColumnIndex As Integer)
        'End of select statement, return empty result.
        Dim found As Boolean
        While Not found
            ' Stops with the index equal to Count when no usable entry is left; callers test the
            ' index against Count before reading the entry.
            If existingColumnIndex >= currentSelect.Count() Then
                found = True
            Else
                'If we had a result column and it is not a derived field (ie: B.NAME, not BB.BILTYP * GG.INVPRC AS EXTEND),
                'return it as the current "data" field to be modified/saved.
                If currentSelect(existingColumnIndex).Derived = "" Then
                    ' Non-derived entries with an empty name, a star or DISTINCT are not real
                    ' columns and are stepped over. The comparison is case-sensitive here, and a
                    ' derived entry is accepted whatever its name.
                    If currentSelect(existingColumnIndex).FieldName = "" OrElse currentSelect(existingColumnIndex).FieldName = "*" OrElse currentSelect(existingColumnIndex).FieldName = "DISTINCT" Then
                        existingColumnIndex += 1
                        Continue While
                    End If
                    found = True
                Else
                    found = True
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Maps a column's file to the qualifier used in expanded entries. The file is matched against
    ''' each FROM entry by file name with quotes stripped, or by correlation. A match returns the
    ''' correlation when there is one, and a result that starts with a quote is replaced by the
    ''' entry's 1-based position. For example, a quoted file with no correlation that matches the
    ''' second entry gives "2". With no match, the column's own file name is returned.
    ''' </summary>
    Private Function GetQualifier(ByVal column As SEQUELcolumn) As String
        Dim columnQualifier As String = column.ColumnFile
        Dim Index As Integer
        Dim from_clause As IList(Of IFromClauseInformation) = GetParsedFromClause()
        For Each from As IFromClauseInformation In from_clause
            Index += 1
            If StripQuotes(columnQualifier).Equals(StripQuotes(from.File), StringComparison.CurrentCultureIgnoreCase) OrElse _
             columnQualifier.Equals(from.Correlation, StringComparison.CurrentCultureIgnoreCase) Then
                If from.Correlation.Length > 0 Then columnQualifier = from.Correlation
                If columnQualifier.StartsWith(ControlChars.Quote) Then
                    columnQualifier = Index.ToString(My.Application.Culture)
                End If
                Exit For
            End If
        Next
        Return columnQualifier
    End Function

    ''' <summary>
    ''' Builds the select list once. DISTINCT rows are dropped, and each other row is enriched from
    ''' the view's columns by matching its field name, then its alias, then its alternate name, then
    ''' the alias of a column whose name starts with RENAMED. A row with no match is still added,
    ''' without type or headings.
    ''' </summary>
    Public Function GetSelectClauseInformation() As IList(Of ISelectClauseInformation)
        'this does not have action type and index into SEQUELcolumns table
        If _selectFields Is Nothing Then
            _selectFields = New List(Of ISelectClauseInformation)
            Dim field_list() As String
            Dim fieldInfo As ISelectClauseInformation
            With _formatObject
                field_list = .SQLclauseArray(SQLClauseType.clselect)
                If field_list IsNot Nothing Then
                    ' Element 0 is skipped, as in every SQLclauseArray reader in this class.
                    For f As Integer = 1 To field_list.Length - 1
                        fieldInfo = GetFieldInfo(field_list(f))
                        'for SELECT *, get all the fields, so do not process it here
                        'Get column list with field name, field alias and derived, so select A as B will get calculated twice.
                        'DISTINCT is not put into the select clause.
                        If Not fieldInfo.FieldName.Equals("DISTINCT", StringComparison.CurrentCultureIgnoreCase) Then
                            If .SEQUELcolumns.Exists(fieldInfo.FieldName) Then
                                GetAdditionInformation(fieldInfo, .SEQUELcolumns.Item(fieldInfo.FieldName))
                            ElseIf .SEQUELcolumns.Exists(fieldInfo.FieldAlias) Then
                                GetAdditionInformation(fieldInfo, .SEQUELcolumns.Item(fieldInfo.FieldAlias))
                            ElseIf .SEQUELcolumns.Exists(fieldInfo.AlternateName) Then
                                GetAdditionInformation(fieldInfo, .SEQUELcolumns.Item(fieldInfo.AlternateName))
                            Else
                                'For renamed field, the column name is A_B_C, column alias is RENAMED_B_C.
                                'The DB2SEQUEL.cfg defines: FORMAT	.RENAME	A B RENAMED
                                For Each col As SEQUELcolumn In .SEQUELcolumns
                                    If col.ColumnName.StartsWith("RENAMED") Then
                                        If col.ColumnAlias.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                                            col.ColumnAlias.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) OrElse _
                                            col.ColumnAlias.Equals(fieldInfo.AlternateName, StringComparison.CurrentCultureIgnoreCase) Then
                                            GetAdditionInformation(fieldInfo, col)
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            ' Added whether or not a matching column was found; only DISTINCT rows
                            ' are left out.
                            _selectFields.Add(fieldInfo)
                        End If
                    Next
                End If
            End With
            ' _selectFields is already assigned, so CheckForGroupingField's own Nothing test does
            ' not re-enter this method. Its call to GetGroupByFields may fetch file fields from
            ' the connection for unqualified group by items.
            CheckForGroupingField()
        End If
        Return _selectFields
    End Function

    ''' <summary>
    ''' Type, display name and edit code are always taken from the column, but headings only when
    ''' the select row carried none, so headings written in the select row win. The column's third
    ''' heading goes to Header1 and its first to Header3.
    ''' </summary>
    Private Shared Sub GetAdditionInformation(ByVal fieldInfo As ISelectClauseInformation, ByVal column As SEQUELcolumn)
        fieldInfo.FieldType = column.ColumnType
        fieldInfo.DisplayName = column.ColumnDisplayName
        fieldInfo.EditCode = column.ColumnEditCode
        If String.IsNullOrEmpty(fieldInfo.Header1) AndAlso String.IsNullOrEmpty(fieldInfo.Header2) AndAlso String.IsNullOrEmpty(fieldInfo.Header3) Then
            fieldInfo.Header1 = column.ColumnHeading3   'RPG field heading (usually expanded derived field expression)
            fieldInfo.Header2 = column.ColumnHeading2   'DDS text 
            fieldInfo.Header3 = column.ColumnHeading1   'DDS column header
        End If
    End Sub

    ''' <summary>
    ''' Row layout by position: 0 and 1 file and field (their order depends on the qualification
    ''' preference), 2 length, 3 alternate name, 4 to 6 headings, 10 alias, 11 derived expression.
    ''' Positions 7 to 9 are not read, and the row must have at least 12 elements.
    ''' </summary>
    Private Function GetFieldInfo(ByVal fieldInfoString As String) As ISelectClauseInformation
        Dim infoArray() As String
        Dim info As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(_formatObject)
        infoArray = fieldInfoString.Split(ControlChars.Tab)
        ' Under the FileField preference, an empty second slot means the name was unqualified, so
        ' "CUSTNO" and "" give FieldName CUSTNO with an empty FileName.
        If ColumnFormatAdaptorFactory.GetQualificationPreferences = ColumnFormatAdaptorFactory.QualificationPreference.FileField Then
            info.FileName = infoArray(0)
            info.FieldName = infoArray(1)
            If info.FieldName = "" Then
                info.FieldName = info.FileName
                info.FileName = ""
            End If
        Else
            info.FieldName = infoArray(0)
            info.FileName = infoArray(1)
        End If
        'if the field name is an integer, then swap it with the file name.
        If Utility.IsInteger(info.FieldName) Then
            Dim tempField As String = info.FieldName
            info.FieldName = info.FileName
            info.FileName = tempField
        End If
        info.FieldLength = infoArray(2)
        info.AlternateName = infoArray(3)
        info.Header1 = infoArray(4)
        info.Header2 = infoArray(5)
        info.Header3 = infoArray(6)
        info.FieldAlias = infoArray(10)
        info.Derived = infoArray(11)
        Return info
    End Function

    ''' <summary>
    ''' Each row gives library, file, member, format and correlation; Number is the row index f,
    ''' starting at 1. Every row becomes a file entry here, join rows included.
    ''' </summary>
    Private Function GetParsedFromClause() As IList(Of IFromClauseInformation)
        If _fromFiles Is Nothing Then
            _fromFiles = New List(Of IFromClauseInformation)
            With _formatObject
                Dim listArray() As String
                Dim files() As String = .SQLclauseArray(SQLClauseType.clfrom)
                If files IsNot Nothing Then
                    For f As Integer = 1 To files.Length - 1
                        Dim fromClause As IFromClauseInformation = ClauseFactory.GetFromClauseInformation(_formatObject)
                        listArray = files(f).Split(ControlChars.Tab)
                        fromClause.Library = listArray(0)
                        fromClause.File = listArray(1)
                        fromClause.Member = listArray(2)
                        fromClause.Format = listArray(3)
                        fromClause.Correlation = listArray(4)
                        fromClause.Number = f
                        _fromFiles.Add(fromClause)
                    Next
                End If
            End With
        End If
        Return _fromFiles
    End Function

    ''' <summary>
    ''' Used only to compare file names without their quotes.
    ''' </summary>
    Private Shared Function StripQuotes(ByVal name As String) As String
        Return modCommon.QtdName(name)
    End Function

    ''' <summary>
    ''' Splits the expanded select text on commas that lie outside quotes and parentheses and
    ''' returns each trimmed piece.
    ''' </summary>
    Public Function GetExpandedFieldNames() As IList(Of String) Implements IViewFormatAdaptor.GetExpandedFieldNames
        Dim selectFields As String = GetExpandedSelectFieldNames()
        Dim fieldArray() As String = ClearQuotedStrings(selectFields, True).Split(","c)
        FindSelectFields(selectFields, fieldArray)
        Return New List(Of String)(fieldArray)
    End Function

    ''' <summary>
    ''' With an asterisk the list is rebuilt from the view's columns; otherwise the cached
    ''' _selectFields instance itself is returned, so changes made by callers land in the cache.
    ''' </summary>
    Public Function GetExpandedSelectFields() As IList(Of ISelectClauseInformation)
        CheckFormatObject()
        Dim selectFields As String
        selectFields = GetSelectFields()
        If selectFields.IndexOf("*"c) > -1 Then
            Return ExpandSelectFields(selectFields)
        End If
        Return GetSelectClauseInformation()
    End Function

    ''' <summary>
    ''' Walks the view's visible columns in order, pairing each with the next real select entry. A
    ''' column whose name equals that entry's alternate name, alias or field name takes a copy of
    ''' the entry, keeping its file, derived text and headings. Any other column gets a new entry
    ''' built from the column and qualified through GetQualifier. For entries X, * and columns X, Y,
    ''' Z, X pairs with the X entry, the star is skipped, and Y and Z are built from their columns.
    ''' </summary>
    Private Function ExpandSelectFields(ByVal selectFields As String) As IList(Of ISelectClauseInformation)
        Dim fieldArray() As String = ClearQuotedStrings(selectFields, True).Split(","c)
        FindSelectFields(selectFields, fieldArray)

        Dim existingSelectColumns As IList(Of ISelectClauseInformation) = GetSelectClauseInformation()
        Dim existingColumnIndex As Integer = 0
        Dim newSelectColumns As New List(Of ISelectClauseInformation)
        For Each column As SEQUELcolumn In _formatObject.SEQUELcolumns
            If column.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                FindNextValidFieldInSelectStatement(existingSelectColumns, existingColumnIndex)

                ' Every branch below assigns this flag, so the value of the previous column never
                ' carries over.
                Dim create As Boolean
                If existingColumnIndex < existingSelectColumns.Count Then
                    If column.ColumnName.Equals(existingSelectColumns(existingColumnIndex).AlternateName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        column.ColumnName.Equals(existingSelectColumns(existingColumnIndex).FieldAlias, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        column.ColumnName.Equals(existingSelectColumns(existingColumnIndex).FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                        Dim columnInfo As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(_formatObject)
                        ' Copies into a new factory object, so the returned list does not hold the
                        ' cached select entries themselves.
                        existingSelectColumns(existingColumnIndex).CopyTo(columnInfo)
                        newSelectColumns.Add(columnInfo)
                        existingColumnIndex += 1
                        create = False
                    Else
                        create = True
                    End If
                Else
                    create = True
                End If

                If create Then
                    Dim qualifier As String = ""
                    ' A column with no file keeps an empty qualifier and skips the FROM lookup.
                    If column.ColumnFile.Length > 0 Then
                        qualifier = GetQualifier(column)
                    End If
                    Dim columnInfo As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(_formatObject)
                    columnInfo.CopyFrom(column)
                    columnInfo.FileName = qualifier
                    newSelectColumns.Add(columnInfo)
                End If
            End If
        Next

        Return newSelectColumns
    End Function

    ''' <summary>
    ''' Interface entry point for the expanded select list.
    ''' </summary>
    Public Function GetExpandedSelectInfo() As IList(Of ISelectClauseInformation) Implements IViewFormatAdaptor.GetExpandedSelectInfo
        Return GetExpandedSelectFields()
    End Function

    Public Function GetColumnReferences(ByVal expression As String, ByVal checkFlag As Boolean) As IList(Of ISelectClauseInformation) Implements IViewFormatAdaptor.GetColumnReferences
        CheckFormatObject()
        ' The version check is a string comparison, so the ordering holds only while both versions
        ' keep the same zero-padded, fixed-width layout. Other versions go to
        ' GetColumnReferencesExternal, which always throws.
        If _formatObject.SEQUELconnection.SEQUELVersion > "08.03.000356" Then
            Return GetColumnReferencesLocal(expression, checkFlag)
        End If
        Return GetColumnReferencesExternal(expression, checkFlag)
    End Function

    ''' <summary>
    ''' Each parsed row carries the column reference in element 3, which the column adaptor splits
    ''' into file and field. A reference with no file gets one from GetUnresolvedFieldFile, which
    ''' may request file fields from the connection.
    ''' </summary>
    Protected Function GetColumnReferencesLocal(ByVal expression As String, ByVal checkFlag As Boolean) As IList(Of ISelectClauseInformation)
        Dim fields() As String = _formatObject.parseExpressionColumnRefs(expression, checkFlag)
        Dim fieldInfoList As New List(Of ISelectClauseInformation)
        If fields IsNot Nothing Then
            Dim count As Integer = fields.Length
            For f As Integer = 1 To count - 1
                Dim parsedFieldInfo As String() = fields(f).Split(ControlChars.Tab)
                Dim columnInfo As ISelectClauseInformation = _columnFormatAdaptor.GetColumnInfo(parsedFieldInfo(3))
                If String.IsNullOrEmpty(columnInfo.FileName) Then
                    columnInfo.FileName = GetUnresolvedFieldFile(columnInfo.FieldName)
                End If
                fieldInfoList.Add(columnInfo)
            Next
        End If
        Return fieldInfoList
    End Function

    ''' <summary>
    ''' Always throws; only the local parser is supported.
    ''' </summary>
    Protected Shared Function GetColumnReferencesExternal(ByVal expression As String, ByVal checkFlag As Boolean) As IList(Of ISelectClauseInformation)
        Throw New NotImplementedException(My.Resources.ExceptionParseSQLExpression)
    End Function

    ''' <summary>
    ''' A row with &lt;JOIN&gt; in element 7 describes a join, not a file. It is parsed like a
    ''' join-clause row and attached to the most recently added file if either side names that file.
    ''' A join row seen before any file is dropped. File entries keep the row index as Number, so
    ''' rows 1 file A, 2 join, 3 file B give numbers 1 and 3.
    ''' </summary>
    Public Function GetFromClause() As IList(Of IFromClauseInformation) Implements IViewFormatAdaptor.GetFromClause
        If _fromFiles Is Nothing Then
            _fromFiles = New List(Of IFromClauseInformation)
            With _formatObject
                Dim files() As String = .SQLclauseArray(SQLClauseType.clfrom)
                If files IsNot Nothing Then
                    For f As Integer = 1 To files.Length - 1
                        Dim fromClause As IFromClauseInformation = ClauseFactory.GetFromClauseInformation(_formatObject.DataBase)
                        Dim fromArray() As String = files(f).Split(ControlChars.Tab)
                        'Split to get join type
                        If fromArray.Length > 7 AndAlso fromArray(7) = "<JOIN>" Then
                            If _fromFiles.Count > 0 Then
                                Dim newJoin As IJoinClauseInformation = New JoinClauseInformation()
                                'Get the previous fromClause info.
                                Dim fromInfo As IFromClauseInformation = _fromFiles(_fromFiles.Count - 1)
                                '<JOIN> ON ....
                                newJoin = GetJoinClauseItem(files(f))
                                ' Order matters: the file and field slots are put right first,
                                ' numeric file references are then resolved against the files
                                ' added so far, and correlation matching only fills a side still
                                ' numbered 0.
                                CheckJoinClauseFileField(newJoin)
                                CheckJoinClauseNumericFile(newJoin, _fromFiles)
                                SetJoinClauseFileNumber(newJoin, _fromFiles)
                                ' A case-sensitive comparison against join-side names that
                                ' GetJoinClauseItem upper-cased.
                                If fromInfo.File = newJoin.LeftFileName OrElse fromInfo.File = newJoin.RightFileName Then
                                    fromInfo.JoinClause = newJoin
                                End If
                            End If
                        Else
                            With fromClause
                                .Library = fromArray(0)
                                .File = fromArray(1)
                                .Member = fromArray(2)
                                .Format = fromArray(3)
                                .Correlation = fromArray(4)
                                .Number = f
                            End With
                            _fromFiles.Add(fromClause)
                        End If
                    Next
                End If
            End With
        End If
        Return _fromFiles
    End Function

    ''' <summary>
    ''' State for the single field request in progress; the handler reads it to add results and to
    ''' ask for the next block.
    ''' </summary>
    Private WithEvents _getFilesConnection As SEQUELconnection
    Private _gettingFields As Boolean
    Private _resultFields As IList(Of ISelectClauseInformation)
    Private _library As String
    Private _objectName As String
    Private _format As String
    Private _correlation As String
    ''' <summary>
    ''' Blocking fetch of one FROM file's fields. Missing libraries default by database: *SEQUEL and
    ''' *LOCALSYS use *LIBL, *LOCAL uses the user ID, and any other value stays empty. The request
    ''' is tagged with _bogusHandle, and the method then waits for the handler to clear
    ''' _gettingFields.
    ''' </summary>
    Public Function GetFileFields(ByVal fromClause As IFromClauseInformation) As IList(Of ISelectClauseInformation) Implements IViewFormatAdaptor.GetFileFields
        _library = fromClause.Library
        _objectName = fromClause.File
        _format = fromClause.Format
        _correlation = fromClause.Correlation
        ' Falls back to the file name, so every fetched field can later be matched by correlation
        ' in IsFieldInFile.
        If String.IsNullOrEmpty(_correlation) Then _correlation = fromClause.File
        If String.IsNullOrEmpty(_library) Then
            Select Case _formatObject.DataBase
                Case "*SEQUEL" : _library = "*LIBL"
                Case "*LOCAL" : _library = _formatObject.SEQUELconnection.UserID
                Case "*LOCALSYS" : _library = "*LIBL"
            End Select
        End If
        _gettingFields = True
        _resultFields = New List(Of ISelectClauseInformation)
        _getFilesConnection = _formatObject.SEQUELconnection
        _formatObject.SEQUELconnection.GetFileFields(_library, _objectName, _format, SEQUELconnection.GetFieldListType.EXTENDED, _bogusHandle, False)
        ' Set before the results arrive; GetUnresolvedFieldFile and CountFieldNameInFiles use it
        ' to avoid fetching the same file twice.
        fromClause.GotFields = True
        While _gettingFields
            ' The field events are delivered through the message loop, so Application.DoEvents is
            ' what lets the handler run. Other UI events can also run during the wait, and the
            ' loop does not end until the end-of-list event arrives.
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
        End While
        Return _resultFields
    End Function

    Private Sub _getFilesConnection_GotFileField(ByRef Field As String, ByRef FieldAttribute As String, ByRef Text As String, ByRef ColHdg As String, ByRef EditCode As String, ByRef EditWord As String, ByRef fieldAlias As String, ByRef EventTarget As Integer) Handles _getFilesConnection.GotFileField
        ' Events carrying another tag answer someone else's request and are ignored.
        If EventTarget <> _bogusHandle Then
            Return
        End If
        Select Case Field
            ' A Nothing field marks the end of the list and releases the wait in GetFileFields.
            Case Nothing
                _gettingFields = False
            ' Asks for the next block with the stored library, object and format; the later events
            ' keep appending to the same _resultFields.
            Case "...More"
                _getFilesConnection.GetFileFields(_library, _objectName, _format, SEQUELconnection.GetFieldListType.CONTINUE, _bogusHandle, False)
            Case Else
                Dim firstChar As String
                firstChar = Field.ToUpper(My.Application.Culture).Substring(0, 1)
                If firstChar = "@" AndAlso firstChar > "Z" Then
                End If
                Dim fieldInfo As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(_formatObject)
                ' Fields are recorded under the requested object name, with the correlation kept
                ' separately for later matching.
                fieldInfo.FileName = _objectName
                fieldInfo.FieldName = Field.Trim
                fieldInfo.FileCorrelation = _correlation
                If fieldAlias IsNot Nothing Then fieldInfo.FieldAlias = fieldAlias.Trim
                ' The display name depends on the fields already added in this request, because
                ' the duplicate test scans _resultFields.
                fieldInfo.DisplayName = GetDisplayName(Field, Text, ColHdg, fieldAlias)
                _resultFields.Add(fieldInfo)
        End Select
    End Sub

    'found out that in iSeries.GetFileFields, the displayName is obsolete. Need to get the displayName here.
    Private Function GetDisplayName(ByVal Field As String, ByRef Text As String, ByVal ColHdg As String, ByRef fieldAlias As String) As String
        ' Tries candidates in order: the column heading as three 20-character parts joined with
        ' spaces, then Text, then the alias with underscores shown as spaces, then the field name.
        ' Each fallback is taken when the candidate is empty, already used by an earlier field, or
        ' (except the last) equal to the field name. A heading of "Customer" padded to 20 followed
        ' by "Number" gives "Customer Number". The heading must hold at least 40 characters.
        Dim displayName As String = ""
        If Not String.IsNullOrEmpty(ColHdg) Then
            displayName = ColHdg.Substring(0, 20).Trim & " " & ColHdg.Substring(20, 20).Trim & " " & ColHdg.Substring(40).Trim
            displayName = displayName.Trim
        End If
        If String.IsNullOrEmpty(displayName) OrElse isNameDuplicate(displayName) OrElse Field.Equals(displayName, StringComparison.InvariantCultureIgnoreCase) Then
            displayName = Text
        End If
        If displayName = "" OrElse isNameDuplicate(displayName) OrElse Field.Equals(displayName, StringComparison.InvariantCultureIgnoreCase) Then
            ' Appending "" turns a Nothing result into an empty string, so the next test compares
            ' text.
            displayName = (Replace(fieldAlias, "_", " ") & "")
        End If
        If displayName = "" OrElse isNameDuplicate(displayName) Then
            displayName = Field
        End If
        Return displayName
    End Function

    ''' <summary>
    ''' Case-insensitive match against the display names fetched so far in the current request;
    ''' gives False when none match.
    ''' </summary>
    Private Function isNameDuplicate(ByRef newName As String) As Boolean
        For i As Integer = 0 To _resultFields.Count - 1
            If newName.Equals(_resultFields(i).DisplayName, StringComparison.InvariantCultureIgnoreCase) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Built once from the join clause rows and cached until the view changes.
    ''' </summary>
    Public Function GetJoinClause() As IList(Of IJoinClauseInformation) Implements IViewFormatAdaptor.GetJoinClause
        If _joins Is Nothing Then
            _joins = New List(Of IJoinClauseInformation)
            GetJoinClauseFromJoin()
        End If
        Return _joins
    End Function

    ''' <summary>
    ''' Builds the FROM list first, because numeric and correlation resolution index into it. Each
    ''' row then goes through the same three steps, in the same order, as the join rows handled in
    ''' GetFromClause.
    ''' </summary>
    Private Sub GetJoinClauseFromJoin()
        Dim fromClause As IList(Of IFromClauseInformation) = GetFromClause()
        With _formatObject
            Dim joinClause() As String = .SQLclauseArray(SQLClauseType.cljoin)
            If joinClause IsNot Nothing Then
                For clause As Integer = 1 To joinClause.Length - 1
                    Dim joinInfo As IJoinClauseInformation = New JoinClauseInformation
                    joinInfo = GetJoinClauseItem(joinClause(clause))
                    CheckJoinClauseFileField(joinInfo)
                    CheckJoinClauseNumericFile(joinInfo, fromClause)
                    SetJoinClauseFileNumber(joinInfo, fromClause)
                    _joins.Add(joinInfo)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Row layout: left field, left file, operator, right field, right file and an optional join
    ''' type. Names and type are upper-cased, and the operator is kept as written.
    ''' </summary>
    Private Shared Function GetJoinClauseItem(ByVal clauseInfo As String) As IJoinClauseInformation
        Dim joinInfo As IJoinClauseInformation = New JoinClauseInformation()
        Dim listArray() As String = clauseInfo.Split(ControlChars.Tab)
        joinInfo.LeftFieldName = listArray(0).ToUpper(My.Application.Culture)
        joinInfo.LeftFileName = listArray(1).ToUpper(My.Application.Culture)
        joinInfo.JoinOperator = listArray(2)
        joinInfo.RightFieldName = listArray(3).ToUpper(My.Application.Culture)
        joinInfo.RightFileName = listArray(4).ToUpper(My.Application.Culture)
        If listArray.Length >= 6 Then joinInfo.JoinType = listArray(5).ToUpper(My.Application.Culture)
        Return joinInfo
    End Function

    ''' <summary>
    ''' Under the FileField preference the two slots of each side arrive in reverse order and are
    ''' swapped. A left field of "ORDERS" and a left file of "CUSTNO" become file ORDERS and field
    ''' CUSTNO. A side whose file slot is empty or an integer is left as is.
    ''' </summary>
    Private Shared Sub CheckJoinClauseFileField(ByVal newClause As IJoinClauseInformation)
        If ColumnFormatAdaptorFactory.GetQualificationPreferences = ColumnFormatAdaptorFactory.QualificationPreference.FileField Then
            'switch order so that file name is correct.
            Dim temp As String
            If newClause.LeftFileName.Length > 0 And Not Utility.IsInteger(newClause.LeftFileName) Then
                temp = newClause.LeftFieldName
                newClause.LeftFieldName = newClause.LeftFileName
                newClause.LeftFileName = temp
            End If
            If newClause.RightFileName.Length > 0 And Not Utility.IsInteger(newClause.RightFileName) Then
                temp = newClause.RightFieldName
                newClause.RightFieldName = newClause.RightFileName
                newClause.RightFileName = temp
            End If
        End If
    End Sub

    ''' <summary>
    ''' A numeric file slot N is a 1-based position in the FROM list: "2" reads fromClause(1). The
    ''' number goes to both UseFileNumber and FileNumber, and the name is replaced by that entry's
    ''' file, so N must lie between 1 and the list's Count.
    ''' </summary>
    Private Shared Sub CheckJoinClauseNumericFile(ByVal newClause As IJoinClauseInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        Dim FileNumber As Integer
        'Check actual file names
        If newClause.LeftFileName.Length Then
            If Utility.IsInteger(newClause.LeftFileName) Then
                FileNumber = CType(newClause.LeftFileName, Integer)
                newClause.LeftUseFileNumber = FileNumber
                newClause.LeftFileNumber = FileNumber
                newClause.LeftFileName = fromClause(FileNumber - 1).File
                newClause.LeftFrom = fromClause(FileNumber - 1)
            End If
        End If
        If newClause.RightFileName.Length Then
            If Utility.IsInteger(newClause.RightFileName) Then
                FileNumber = CType(newClause.RightFileName, Integer)
                newClause.RightUseFileNumber = FileNumber
                newClause.RightFileNumber = FileNumber
                newClause.RightFileName = fromClause(FileNumber - 1).File
                newClause.RightFrom = fromClause(FileNumber - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only sides still numbered 0 are resolved. The first FROM entry whose file or correlation
    ''' equals either the file or the field slot wins, since the number becomes non-zero after the
    ''' first hit. With entries ORDERS (correlation O) and CUST (correlation C), a left file of "C"
    ''' gets number 2, which is the list position and not the entry's Number.
    ''' </summary>
    Private Shared Sub SetJoinClauseFileNumber(ByVal newClause As IJoinClauseInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        'Check correlations.
        Dim fileNumber As Integer
        Dim LeftFile As String = newClause.LeftFileName
        Dim LeftField As String = newClause.LeftFieldName
        Dim RightFile As String = newClause.RightFileName
        Dim RightField As String = newClause.RightFieldName
        For index As Integer = 0 To fromClause.Count - 1
            Dim fromInfo As IFromClauseInformation = fromClause(index)
            If newClause.LeftFileNumber = 0 Then
                If LeftFile.Equals(fromInfo.File, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        LeftFile.Equals(fromInfo.Correlation, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        LeftField.Equals(fromInfo.File, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        LeftField.Equals(fromInfo.Correlation, StringComparison.CurrentCultureIgnoreCase) Then
                    newClause.LeftFileNumber = index + 1
                    newClause.LeftFrom = fromInfo
                End If
            End If
            If newClause.RightFileNumber = 0 Then
                If RightFile.Equals(fromInfo.File, StringComparison.CurrentCultureIgnoreCase) Or _
                        RightFile.Equals(fromInfo.Correlation, StringComparison.CurrentCultureIgnoreCase) Or _
                        RightField.Equals(fromInfo.File, StringComparison.CurrentCultureIgnoreCase) Or _
                        RightField.Equals(fromInfo.Correlation, StringComparison.CurrentCultureIgnoreCase) Then
                    newClause.RightFileNumber = index + 1
                    newClause.RightFrom = fromInfo
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks through the fields already fetched first. If the name is not found, the FROM files are
    ''' fetched one at a time in order, stopping once a file yields the name. A name present in
    ''' several files therefore resolves to the earliest file, and "" means no fetched field
    ''' matched.
    ''' </summary>
    Public Function GetUnresolvedFieldFile(ByVal fieldName As String) As String Implements IViewFormatAdaptor.GetUnresolvedFieldFile
        Dim fromClause As IList(Of IFromClauseInformation) = GetFromClause()
        GetUnresolvedFieldFile = fieldInFile(fieldName)
        If String.IsNullOrEmpty(GetUnresolvedFieldFile) Then
            For Each fromInfo As IFromClauseInformation In fromClause
                If Not fromInfo.GotFields Then
                    Dim fileFields As IList(Of ISelectClauseInformation)
                    fileFields = GetFileFields(fromInfo)
                    _fldList.AddRange(fileFields)
                End If
                GetUnresolvedFieldFile = fieldInFile(fieldName)
                If Not String.IsNullOrEmpty(GetUnresolvedFieldFile) Then
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns the file of the first fetched field whose name or alias matches, ignoring case, or
    ''' "" when none does.
    ''' </summary>
    Private Function fieldInFile(ByVal fieldName As String) As String
        Dim fileName As String = ""
        For Each fieldInfo As ISelectClauseInformation In _fldList
            If fieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                fieldName.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                fileName = fieldInfo.FileName
                Exit For
            End If
        Next
        Return fileName
    End Function

    ''' <summary>
    ''' Returns the join clause text up to and including the join keyword. "INNER JOIN BY X" finds
    ''' JOIN BY at 6 and returns the first 13 characters, "INNER JOIN BY". "LEFT OUTER JOIN A" finds
    ''' JOIN at 11 and returns "LEFT OUTER JOIN".
    ''' </summary>
    Public Function GetJoinType() As String Implements IViewFormatAdaptor.GetJoinType
        Dim join_clause As String = _formatObject.SQLclause(SQLClauseType.cljoin)
        If String.IsNullOrEmpty(join_clause) Then Return ""
        Dim index As Integer = join_clause.IndexOf("JOIN BY ", StringComparison.CurrentCultureIgnoreCase)
        If index > -1 Then
            join_clause = join_clause.Substring(0, index + 7)
            Return join_clause
        End If
        index = join_clause.IndexOf("JOIN ", StringComparison.CurrentCultureIgnoreCase)
        join_clause = join_clause.Substring(0, index + 4)
        Return join_clause
    End Function

    Public Function GetWhereClause() As IList(Of IWhereClauseInformation) Implements IViewFormatAdaptor.GetWhereClause
        CheckFormatObject()
        If _whereConditions Is Nothing Then
            _whereConditions = New List(Of IWhereClauseInformation)
            With _formatObject
                Dim conditions() As String = .SQLclauseArray(SQLClauseType.clwhere)
                If conditions IsNot Nothing Then
                    For c As Integer = 1 To conditions.Length - 1
                        Dim whereInfo As IWhereClauseInformation = New WhereClauseInformation()
                        ' A row without tabs is a plain condition; a tabbed row is a join
                        ' condition whose text sits in element 5.
                        If conditions(c).IndexOf(ControlChars.Tab) = -1 Then
                            whereInfo.WhereText = conditions(c)
                        Else
                            Dim split As String() = conditions(c).Split(ControlChars.Tab)
                            whereInfo.WhereText = split(5)
                            whereInfo.IsJoin = True
                        End If
                        _whereConditions.Add(whereInfo)
                    Next
                End If
            End With
        End If
        Return _whereConditions
    End Function

    Public Function GetGroupByFields() As IList(Of IGroupByInformation) Implements IViewFormatAdaptor.GetGroupByFields
        CheckFormatObject()
        If _groupBy Is Nothing Then
            _groupBy = New List(Of IGroupByInformation)
            Dim groupByString As String = _formatObject.SQLclause(SQLClauseType.clgroup).Trim
            Dim groupByArray() As String
            ' Items are not trimmed, so "GROUP BY A, B" gives "A" and " B". An empty clause still
            ' yields one empty item, because Split on an empty string returns a single element.
            groupByArray = Split(groupByString.ToUpper(My.Application.Culture).Replace("GROUP BY ", ""), ",")
            For Each item As String In groupByArray
                Dim groupByInfo As IGroupByInformation = New GroupByInformation
                groupByInfo.GroupByText = item
                groupByInfo.ColumnInfo = _columnFormatAdaptor.GetColumnInfo(item)
                ' An unqualified item takes its file from the FROM field lookup, which may call
                ' the connection.
                If String.IsNullOrEmpty(groupByInfo.ColumnInfo.FileName) Then
                    groupByInfo.ColumnInfo.FileName = GetUnresolvedFieldFile(item)
                End If
                _groupBy.Add(groupByInfo)
            Next
        End If
        Return _groupBy
    End Function

    ''' <summary>
    ''' True when the field name equals the column's name, alternate name or alias, ignoring case;
    ''' False otherwise, including when either argument is Nothing.
    ''' </summary>
    Public Function ColumnMatches(ByVal columnInfo As ISelectClauseInformation, ByVal queryInfo As SEQUELcolumn) As Boolean Implements IViewFormatAdaptor.ColumnMatches
        If columnInfo IsNot Nothing AndAlso queryInfo IsNot Nothing AndAlso _
            (columnInfo.FieldName.Equals(queryInfo.ColumnName, StringComparison.CurrentCultureIgnoreCase) OrElse _
             columnInfo.FieldName.Equals(queryInfo.ColumnAltName, StringComparison.CurrentCultureIgnoreCase) OrElse _
             columnInfo.FieldName.Equals(queryInfo.ColumnAlias, StringComparison.CurrentCultureIgnoreCase)) Then Return True
    End Function

    Public Function GetHavingClause() As IList(Of IHavingClauseInformation) Implements IViewFormatAdaptor.GetHavingClause
        CheckFormatObject()
        If _havingClause Is Nothing Then
            _havingClause = New List(Of IHavingClauseInformation)
            With _formatObject
                Dim conditions() As String = .SQLclauseArray(SQLClauseType.clhaving)
                If conditions IsNot Nothing Then
                    For c As Integer = 1 To conditions.Length - 1
                        'Format: ^HAVING expr comp expr()
                        Dim hasInfo As IHavingClauseInformation = New HavingClauseInformation
                        ' Having rows are kept as raw text; dependency checks parse them later.
                        hasInfo.HavingText = conditions(c)
                        _havingClause.Add(hasInfo)
                    Next
                End If
            End With
        End If
        Return _havingClause
    End Function

    Public Function GetOrderByFields() As IList(Of IOrderByClauseInformation) Implements IViewFormatAdaptor.GetOrderByFields
        CheckFormatObject()
        If _orderBy Is Nothing Then
            _orderBy = New List(Of IOrderByClauseInformation)
            With _formatObject
                Dim orderByStatements() As String = .SQLclauseArray(SQLClauseType.clorder)
                If orderByStatements IsNot Nothing Then
                    For i As Integer = 1 To orderByStatements.Length - 1
                        Dim orderByInfo As IOrderByClauseInformation = New OrderByClauseInformation
                        Dim OrderByArray() As String = orderByStatements(i).Split(ControlChars.Tab)
                        ' Joins the row's first five elements with spaces, so each row needs at
                        ' least five elements; element 0 is the column reference.
                        orderByInfo.OrderByText = String.Format(My.Application.Culture, "{0} {1} {2} {3} {4}", OrderByArray)
                        Dim columnInfo As ISelectClauseInformation = _columnFormatAdaptor.GetColumnInfo(OrderByArray(0))
                        orderByInfo.FieldName = columnInfo.FieldName
                        ' The file comes from the reference when it is qualified, otherwise from
                        ' the FROM field lookup.
                        If String.IsNullOrEmpty(columnInfo.FileName) Then
                            orderByInfo.FileName = GetUnresolvedFieldFile(columnInfo.FieldName)
                        Else
                            orderByInfo.FileName = columnInfo.FileName
                        End If
                        _orderBy.Add(orderByInfo)
                    Next
                End If
            End With
        End If
        Return _orderBy
    End Function

    ''' <summary>
    ''' Fetches any FROM file not yet fetched, then counts fetched fields whose name or alias equals
    ''' the given name. A count of 2 or more means the name appears in more than one place.
    ''' </summary>
    Public Function CountFieldNameInFiles(ByVal fieldName As String) As Integer Implements IViewFormatAdaptor.CountFieldNameInFiles
        Dim ProperField As Integer
        Dim tmpFromClause As IList(Of IFromClauseInformation) = GetFromClause()
        For Each fromInfo As IFromClauseInformation In tmpFromClause
            If Not fromInfo.GotFields Then
                Dim fileFields As IList(Of ISelectClauseInformation)
                fileFields = GetFileFields(fromInfo)
                _fldList.AddRange(fileFields)
            End If
        Next
        For Each fieldInfo As ISelectClauseInformation In _fldList
            If fieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) OrElse _
             fieldName.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                ProperField += 1
            End If
        Next
        Return ProperField
    End Function

    ''' <summary>
    ''' Returns the first expanded entry whose name, alias or alternate name matches and whose
    ''' FileName matches when a file is given; an empty file name matches any entry. Returns Nothing
    ''' when no entry matches.
    ''' </summary>
    Public Function GetSelectField(ByVal fieldName As String, ByVal fileName As String) As ISelectClauseInformation Implements IViewFormatAdaptor.GetSelectField
        Dim selectFields As IList(Of ISelectClauseInformation)
        selectFields = GetExpandedSelectFields()
        For Each fieldInfo As ISelectClauseInformation In selectFields
            If String.IsNullOrEmpty(fileName) OrElse fileName.Equals(fieldInfo.FileName, StringComparison.CurrentCultureIgnoreCase) Then
                If fieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        fieldName.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        fieldName.Equals(fieldInfo.AlternateName, StringComparison.CurrentCultureIgnoreCase) Then
                    Return fieldInfo
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Runs the dependency pass, then lists the file fields that may be used for regrouping
    ''' followed by the derived select entries that are neither Grouping nor Required.
    ''' </summary>
    Public Function GetRegroupSelectionFields() As IList(Of ISelectClauseInformation) Implements IViewFormatAdaptor.GetRegroupSelectionFields
        Dim selectionFields As List(Of ISelectClauseInformation) = New List(Of ISelectClauseInformation)
        regroupData()
        If _regroupFields.Count > 0 Then
            'get select fields by regroup fields
            GetSelectionFieldsByRegroupFields(selectionFields)
            GetSelectionFieldsDerived(selectionFields)
        End If
        Return selectionFields
    End Function

    ''' <summary>
    ''' Order matters: the regroup fields are loaded first because IsFieldInFile reads them.
    ''' _selectFields is then replaced by the expanded list and flagged before any expression marks
    ''' fields Required. The where, having and join texts are checked with index -1, and
    ''' checkAllRequiredFields then passes the marks on through derived entries.
    ''' </summary>
    Private Sub regroupData()
        'populate regroup fields
        _regroupFields = getRegroupFields()
        'Populate selecte field list
        _selectFields = GetExpandedSelectInfo()
        ' Applies Grouping/Required again, so entries created by star expansion also carry the
        ' flags.
        CheckForGroupingField()
        Dim WhereClause As IList(Of IWhereClauseInformation) = GetWhereClause()
        For Each Where As IWhereClauseInformation In WhereClause
            checkFieldDependency(Where.WhereText, True)
        Next
        Dim HavingClause As IList(Of IHavingClauseInformation) = GetHavingClause()
        For Each Having As IHavingClauseInformation In HavingClause
            checkFieldDependency(Having.HavingText, True)
        Next
        Dim JoinClause As IList(Of IJoinClauseInformation) = GetJoinClause()
        For Each Joins As IJoinClauseInformation In JoinClause
            ' Parses each join's ToString text as an expression, so the join object's text must be
            ' something the parser accepts.
            checkFieldDependency(Joins.ToString, True)
        Next
        checkAllRequiredFields()
    End Sub

    ''' <summary>
    ''' Calls GetFileFields for every FROM file regardless of GotFields, so each regroup refetches
    ''' from the connection. The results are not added to _fldList, and with no FROM entries the
    ''' result is Nothing.
    ''' </summary>
    Private Function getRegroupFields() As IList(Of ISelectClauseInformation)
        'Get from clause
        Dim fromClause As IList(Of IFromClauseInformation) = GetFromClause()
        Dim regroupFields As IList(Of ISelectClauseInformation) = Nothing
        For Each fromInfo As IFromClauseInformation In fromClause
            Dim fldList As IList(Of ISelectClauseInformation) = GetFileFields(fromInfo)
            If regroupFields Is Nothing Then
                regroupFields = fldList
            Else
                ' The first file's list becomes the accumulator; AddRange is used when it is a
                ' List, otherwise fields are added one by one.
                Dim tmpList As List(Of ISelectClauseInformation) = TryCast(regroupFields, List(Of ISelectClauseInformation))
                If tmpList IsNot Nothing Then
                    tmpList.AddRange(fldList)
                Else
                    For Each fieldInfo As ISelectClauseInformation In fldList
                        regroupFields.Add(fieldInfo)
                    Next
                End If
            End If
        Next
        Return regroupFields
    End Function

    Private Sub GetSelectionFieldsByRegroupFields(ByVal newList As List(Of ISelectClauseInformation))
        Dim dynamicFilterFields() As String = _formatObject.SEQUELconnection.DynamicFilterFields
        ' A filter list with more than one element limits the file fields to the names it
        ' contains. With Nothing or a single element every file field is offered, so a
        ' three-element list naming CUSTNO and REGION keeps only those two.
        Dim isRegroup As Boolean = dynamicFilterFields IsNot Nothing AndAlso dynamicFilterFields.Length > 1
        For Each selectField As ISelectClauseInformation In _regroupFields
            Dim addItToSelectionFields As Boolean = False
            If Not isRegroup Then
                addItToSelectionFields = True
            Else
                'check whether the regroupField supports fast regroup.
                For Each regroupFldName As String In dynamicFilterFields
                    If regroupFldName IsNot Nothing AndAlso regroupFldName.Equals(selectField.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                        addItToSelectionFields = True
                        Exit For
                    End If
                Next
            End If

            If addItToSelectionFields Then
                newList.Add(selectField)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds derived select entries not already flagged Grouping or Required, after the file fields.
    ''' </summary>
    Private Sub GetSelectionFieldsDerived(ByVal newList As List(Of ISelectClauseInformation))
        'When the selected field from select statement is a derived field by using other field,
        'check whether its dependent field is added into selection field by using regroupField. If the depentent field does not exist, add the derived field and dependent fields to selectionField. The dependent field is unchecked by default.
        For Each selectInfo As ISelectClauseInformation In _selectFields
            With selectInfo
                If Not String.IsNullOrEmpty(.Derived) AndAlso Not .Grouping AndAlso Not .Required Then
                    newList.Add(selectInfo)
                End If
            End With
        Next
    End Sub

    'This function will check whether syncFieldInfo contains Group(G) field. If it does, then all other fields will not be updated.
    'If not, then update all derived fileds which contain own file name to use G.
    Private Sub CheckForGroupingField()
        ' Builds any missing list first. An entry is left alone when a group by field matches its
        ' name, alternate name or alias, or, when it has a file, when a group by field name equals
        ' that file. Every other entry gets Grouping and Required, and flags are only ever set,
        ' never cleared. With GROUP BY REGION, the REGION entry stays unflagged while a SUM(AMT)
        ' AS TOTAL entry is flagged.
        If _selectFields Is Nothing Then GetSelectClauseInformation()
        If _groupBy Is Nothing Then GetGroupByFields()
        For Each selectInfo As ISelectClauseInformation In _selectFields
            Dim hasInfo As Boolean = False
            For Each groupByInfo As IGroupByInformation In _groupBy
                If groupByInfo.ColumnInfo.FieldName.Equals(selectInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                groupByInfo.ColumnInfo.FieldName.Equals(selectInfo.AlternateName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                groupByInfo.ColumnInfo.FieldName.Equals(selectInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                    hasInfo = True
                End If
            Next
            If Not hasInfo AndAlso Not String.IsNullOrEmpty(selectInfo.FileName) Then
                For Each groupByInfo As IGroupByInformation In _groupBy
                    'check whether the group by field contains the file name.
                    If groupByInfo.ColumnInfo.FieldName.Equals(selectInfo.FileName, StringComparison.CurrentCultureIgnoreCase) Then
                        hasInfo = True
                    End If
                Next
            End If
            If Not hasInfo Then
                selectInfo.Grouping = True
                selectInfo.Required = True
            End If
        Next
    End Sub

    Private Function checkFieldDependency(ByVal expression As String, ByRef boolExp As Boolean) As Boolean
        ' Index -1 means no select entry is the source, so only alias and alternate-name matches
        ' can mark fields Required.
        Return checkFieldDependency(expression, boolExp, -1)
    End Function

    ''' <summary>Checks whether the fields contained in the expression are required to be modified using the regroup field or not.
    ''' If one or more of the fields contained in the expression exist in the "Regroup" field list, then returns True (and those
    ''' are set to Required=True).</summary>
    Private Function checkFieldDependency(ByVal expression As String, ByRef boolExp As Boolean, ByRef lstIndex As Integer) As Boolean
        ' Each named reference is compared with every select entry. A same-name, same-file entry
        ' becomes Required only when the source entry at lstIndex is Grouping, the entry is not
        ' yet Required, and the field is one of the regroup fields. A reference that equals an
        ' entry's alias or alternate name makes that entry Required. The result is True when any
        ' entry was newly marked.
        Dim fieldLst As IList(Of ISelectClauseInformation) = GetColumnReferences(expression, boolExp)
        Dim IsDependent As Boolean
        For Each fieldInfo As ISelectClauseInformation In fieldLst
            If Not String.IsNullOrEmpty(fieldInfo.FieldName) Then
                For Each syncInfo As ISelectClauseInformation In _selectFields
                    If fieldInfo.FieldName.Equals(syncInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                        If syncInfo.FileName.Equals(fieldInfo.FileName, StringComparison.CurrentCultureIgnoreCase) Then
                            If lstIndex >= 0 AndAlso _
                             _selectFields(lstIndex).Grouping AndAlso Not syncInfo.Required AndAlso _
                             IsFieldInFile(_regroupFields, syncInfo) Then
                                syncInfo.Required = True
                                IsDependent = True
                            End If
                        End If
                    ElseIf fieldInfo.FieldName.Equals(syncInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) OrElse _
                        fieldInfo.FieldName.Equals(syncInfo.AlternateName, StringComparison.CurrentCultureIgnoreCase) Then
                        If Not syncInfo.Required Then
                            syncInfo.Required = True
                            IsDependent = True
                        End If
                    End If
                Next
            End If
        Next

        Return IsDependent
    End Function

    ''' <summary>
    ''' True when a regroup field has the same name and its correlation or file equals the entry's
    ''' file; an entry with no file matches by name alone. Returns False when nothing matches.
    ''' </summary>
    Private Shared Function IsFieldInFile(ByVal regroupFieldList As IList(Of ISelectClauseInformation), ByVal selectField As ISelectClauseInformation) As Boolean
        For Each regroupField As ISelectClauseInformation In regroupFieldList
            If selectField.FieldName.Equals(regroupField.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                If selectField.FileName <> "" AndAlso _
                    (selectField.FileName.Equals(regroupField.FileCorrelation, StringComparison.CurrentCultureIgnoreCase) OrElse _
                    selectField.FileName.Equals(regroupField.FileName, StringComparison.CurrentCultureIgnoreCase)) Then
                    Return True
                ElseIf selectField.FileName = "" Then
                    Return True
                End If
            End If
        Next
    End Function

    'Calls checkFieldDependency(field)) for all fields required (ie: they are mentioned as being required in another derived expression)
    Private Sub checkAllRequiredFields()
        ' Runs from the last entry to the first, checking each Required derived entry's expression
        ' with its own index. An entry at index 1 that is marked while index 3 is processed is
        ' still reached in this pass. One at index 4 marked while index 2 is processed is not
        ' revisited.
        For i As Integer = _selectFields.Count - 1 To 0 Step -1
            Dim selectInfo As ISelectClauseInformation = _selectFields(i)
            With selectInfo
                If .Required AndAlso Not String.IsNullOrEmpty(.Derived) Then
                    checkFieldDependency(.Derived, False, i)
                End If
            End With
        Next
    End Sub

End Class
