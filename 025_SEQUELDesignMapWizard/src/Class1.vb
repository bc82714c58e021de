' Supplies the helpers behind a map-design wizard. It keeps two shared pick lists, one of marker
' colors and one of text sizes. Two drag-and-drop adaptors turn dragged column lists into
' bracketed field tokens. A CASE-expression builder writes SQL from conditions, and a parser turns
' merge text containing those tokens into SQL concatenation expressions. A translator copies
' wizard settings into script information. The parser finds tokens using the adaptor's StartString
' and EndString and resolves each name against the view's expanded select list. It threads one
' MergeInformation through its recursive calls, so counts, flags and expressions accumulate across
' every segment of the text.
#Region " Imports "

Imports System.Collections.ObjectModel
Imports SEQUEL.Data

#End Region

#Region " MarkerColorCollection "

''' <summary>
''' A list of Marker colors to choose from.
''' </summary>
<System.ComponentModel.DefaultProperty("GetObject")> _
Public NotInheritable Class MarkerColorCollection
    Inherits Collection(Of SEQUEL.Common.Controls.ColorWrapper)

#Region " Members "

    ''' <summary>
    ''' Holds the single shared list. It stays Nothing until the first GetObject call, and
    ''' afterwards every caller gets the same instance, so any change to its items is seen by all
    ''' users.
    ''' </summary>
    Private Shared _markerColorList As MarkerColorCollection

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Protected constructor so that this can only be created within its own class.
    ''' </summary>
    Protected Sub New()

        ' The order of these adds is the order the colors appear to anyone enumerating or binding
        ' the list. Each display name is distinct, so Find maps each name to exactly one entry.
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Purple, "Purple"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Yellow, "Yellow"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Blue, "Blue"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.White, "White"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Green, "Green"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Red, "Red"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Black, "Black"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Orange, "Orange"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Gray, "Gray"))
        Me.Add(New SEQUEL.Common.Controls.ColorWrapper(Color.Brown, "Brown"))

    End Sub

#End Region

#Region " GetObject "

    ''' <summary>
    ''' Returns a fully loaded color collection.
    ''' </summary>
    Public Shared Function GetObject() As MarkerColorCollection

        ' The first call builds the ten-color list and later calls return it unchanged. The
        ' constructor is Protected in a NotInheritable class, so only this method creates
        ' instances.
        If _markerColorList Is Nothing Then
            _markerColorList = New MarkerColorCollection()
        End If

        Return _markerColorList

    End Function

#End Region

#Region " Find "

    ''' <summary>
    ''' Locates a color by its name in the list.
    ''' </summary>
    ''' <param name="colorName">The name to match on.</param>
    ''' <returns>(<b>SEQUEL.Common.Controls.ColorWrapper</b>) - the color with this name or Nothing if not found.</returns>
    Public Function Find(ByVal colorName As String) As SEQUEL.Common.Controls.ColorWrapper

        ' Find starts as Nothing and stays Nothing when no DisplayName equals colorName. For
        ' example, Find("Red") walks past five entries and returns the sixth, while an unlisted
        ' name returns Nothing.
        Find = Nothing

        For Each color As SEQUEL.Common.Controls.ColorWrapper In Me

            If color.DisplayName = colorName Then

                Find = color
                Exit For

            End If

        Next

    End Function

#End Region

End Class

''' <summary>
''' An enumerable class to manage the ThematicMapArea.TextSize property.
''' </summary>
<System.ComponentModel.DefaultProperty("GetObject")> _
Public NotInheritable Class SizeCollection
    Inherits Collection(Of String)

#Region " Members "

    ''' <summary>
    ''' Holds the shared size list, created on first use by GetObject and reused by every later
    ''' caller.
    ''' </summary>
    Private Shared _sizeList As SizeCollection

#End Region

#Region " Constructor "

    Protected Sub New()

        MyBase.New()

        ' Only these two values are offered, in this order.
        Me.Add("small")
        Me.Add("large")

    End Sub

#End Region

#Region " GetObject "

    Public Shared Function GetObject() As SizeCollection

        ' The first call creates the two-entry list and later calls return that same instance.
        If _sizeList Is Nothing Then

            _sizeList = New SizeCollection()

        End If

        Return _sizeList

    End Function

#End Region

End Class

#End Region

#Region " DragAndDropAdaptors "

''' <summary>
''' Converts dragged lists of columns into tokens of the form &lt;name&gt;, one token per column. A
''' single instance is handed out through GetObject.
''' </summary>
Public Class SEQUELColumnListAdaptor
    Implements SEQUEL.Common.Controls.IDragAndDropAdaptor


#Region " Members "

    Private Shared _adaptor As SEQUELColumnListAdaptor

    ' this is a special notation for sequel files
    Private Const _startString As String = "<"
    ''' <summary>
    ''' These delimiters mark a column reference inside merge text. FieldTextParser.ParseMergeText
    ''' searches for StartString and EndString, so changing them changes which text is treated as a
    ''' field.
    ''' </summary>
    Private Const _endString As String = ">"

#End Region

#Region " Constructors "

    Protected Sub New()
    End Sub

    Public Shared Function GetObject() As SEQUELColumnListAdaptor

        If _adaptor Is Nothing Then
            _adaptor = New SEQUELColumnListAdaptor()
        End If

        Return _adaptor

    End Function

#End Region

#Region " GetDropList "

    ''' <summary>
    ''' Returns the payload only when the drag data holds a List(Of SEQUELcolumn) under that type's
    ''' format. Any other payload becomes Nothing through TryCast, and GetDropData then adds
    ''' nothing.
    ''' </summary>
    Private Shared Function GetDropList(ByVal e As System.Windows.Forms.DragEventArgs) As IList(Of SEQUELcolumn)
        Return TryCast( _
            e.Data.GetData( _
            GetType(List(Of SEQUELcolumn))), _
            List(Of SEQUELcolumn))
    End Function

#End Region

#Region " FormatField "

    Public Shared Function GetFormattedField(ByVal field As SEQUELcolumn) As String
        If field Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionFieldNull)
        End If

        Dim fieldName As String
        ' Picks the visible name in priority order: the alias, then the alternate name, then the
        ' column name. For example, with an empty alias, alternate name CUSTNAME and column name
        ' CUSNM, the result is <CUSTNAME>.
        If Not String.IsNullOrEmpty(field.ColumnAlias) Then
            fieldName = field.ColumnAlias
        ElseIf Not String.IsNullOrEmpty(field.ColumnAltName) Then
            fieldName = field.ColumnAltName
        Else
            fieldName = field.ColumnName
        End If

        Return String.Format( _
            My.Application.Culture, _
            "{0}{1}{2}", _
            _startString, _
            fieldName, _
            _endString)
    End Function

#End Region

#Region " GetDropData "

    ''' <summary>
    ''' Unpacks the dragged columns from the event and hands them to the list overload, so both
    ''' entry points format tokens the same way.
    ''' </summary>
    Public Sub GetDropData(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs, ByVal foundData As SEQUEL.Common.Controls.IDragAndDropAdaptor.FoundDataCallback) Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.GetDropData

        Dim data As IList(Of SEQUELcolumn) = GetDropList(e)

        Me.GetDropData(sender, data, foundData)

    End Sub

    ''' <summary>
    ''' Invokes foundData once per column, in list order. A Nothing list produces no callbacks, but
    ''' a Nothing element raises ArgumentNullException from GetFormattedField.
    ''' </summary>
    Public Sub GetDropData(ByVal sender As Object, ByVal columns As System.Collections.Generic.IList(Of SEQUEL.Data.SEQUELcolumn), ByVal foundData As SEQUEL.Common.Controls.IDragAndDropAdaptor.FoundDataCallback) Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.GetDropData

        If columns IsNot Nothing Then

            For Each col As SEQUELcolumn In columns

                foundData.Invoke(sender, Me.GetFormattedField(col))

            Next

        End If


    End Sub

#End Region

#Region " IsAcceptableData "

    ''' <summary>
    ''' Returns True only when the drag carries a List(Of SEQUELcolumn). When e is Nothing, neither
    ''' branch runs and the function returns its default of False.
    ''' </summary>
    Public Function IsAcceptableData(ByVal e As System.Windows.Forms.DragEventArgs) As Boolean Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.IsAcceptableData

        If e IsNot Nothing Then
            If e.Data.GetDataPresent(GetType(List(Of SEQUELcolumn))) Then

                IsAcceptableData = True

            Else

                IsAcceptableData = False

            End If
        End If

    End Function

#End Region

#Region " Generate Keyword List "

    ''' <summary>
    ''' Builds keywords with the same formatting used for dropped columns, so the keyword list
    ''' matches the tokens that drops insert. The columns argument is enumerated directly, so it
    ''' must not be Nothing.
    ''' </summary>
    Public Shared Function GenerateKeywordList(ByVal columns As SEQUELcolumns) As IList(Of String)

        GenerateKeywordList = New List(Of String)

        For Each col As SEQUELcolumn In columns

            GenerateKeywordList.Add( _
                GetFormattedField(col))

        Next

    End Function

#End Region

#Region " StartString "

    ''' <summary>
    ''' Provides the ability to start a bogus column.
    ''' </summary>
    ReadOnly Property StartString() As String Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.StartString
        Get
            ' Returned to the parser, which uses its length to compute where the name inside a
            ' token begins.
            Return _startString
        End Get
    End Property


#End Region

#Region " EndString "

    ''' <summary>
    ''' Provides the ability to end a bogus column.
    ''' </summary>
    ReadOnly Property EndString() As String Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.EndString
        Get
            Return _endString
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Follows the same drop flow as SEQUELColumnListAdaptor, but writes HTML-escaped delimiters and
''' always uses the plain column name, ignoring the alias and alternate name.
''' </summary>
Public Class SEQUELColumnListHtmlAdaptor
    Implements SEQUEL.Common.Controls.IDragAndDropAdaptor

#Region " Members "

    Private Shared _adaptor As SEQUELColumnListHtmlAdaptor

    ''' <summary>
    ''' The brackets are entity-encoded so tokens survive inside HTML text. When the parser runs
    ''' with this adaptor, each delimiter is four characters long, which shifts its substring
    ''' offsets accordingly.
    ''' </summary>
    Private Const _startString As String = "&lt;"
    Private Const _endString As String = "&gt;"

#End Region

#Region " Constructors "

    Protected Sub New()

    End Sub

    Public Shared Function GetObject() As SEQUELColumnListHtmlAdaptor

        If _adaptor Is Nothing Then
            _adaptor = New SEQUELColumnListHtmlAdaptor()
        End If

        Return _adaptor

    End Function

#End Region

#Region " GetDropList "

    Private Shared Function GetDropList(ByVal e As System.Windows.Forms.DragEventArgs) As IList(Of SEQUELcolumn)
        Return TryCast( _
            e.Data.GetData( _
            GetType(List(Of SEQUELcolumn))), _
            List(Of SEQUELcolumn))
    End Function

#End Region

#Region " GetFormattedField "

    ''' <summary>
    ''' Always uses ColumnName. For example, a column named CUSNM with alias Customer still becomes
    ''' &amp;lt;CUSNM&amp;gt;, so a parser resolves it by field name.
    ''' </summary>
    Public Shared Function GetFormattedField(ByVal field As SEQUELcolumn) As String
        If field Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionFieldNull)
        End If
        Return String.Format( _
            My.Application.Culture, _
            "{0}{1}{2}", _
            _startString, _
            field.ColumnName, _
            _endString)
    End Function

#End Region

#Region " GetDropData "

    Public Sub GetDropData(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs, ByVal foundData As SEQUEL.Common.Controls.IDragAndDropAdaptor.FoundDataCallback) Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.GetDropData

        Dim columns As IList(Of SEQUELcolumn) = GetDropList(e)

        GetDropData(sender, columns, foundData)

    End Sub

    ''' <summary>
    ''' Calls foundData once per column in list order. A Nothing list is skipped, and a Nothing
    ''' element throws.
    ''' </summary>
    Public Sub GetDropData(ByVal sender As Object, ByVal columns As System.Collections.Generic.IList(Of SEQUEL.Data.SEQUELcolumn), ByVal foundData As SEQUEL.Common.Controls.IDragAndDropAdaptor.FoundDataCallback) Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.GetDropData

        If columns IsNot Nothing Then

            For Each col As SEQUELcolumn In columns

                foundData.Invoke(sender, GetFormattedField(col))

            Next

        End If


    End Sub

#End Region

#Region " IsAcceptable "

    ''' <summary>
    ''' Accepts only a List(Of SEQUELcolumn) payload. A Nothing event returns the default False.
    ''' </summary>
    Public Function IsAcceptableData(ByVal e As System.Windows.Forms.DragEventArgs) As Boolean Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.IsAcceptableData

        If e IsNot Nothing Then
            If e.Data.GetDataPresent(GetType(List(Of SEQUELcolumn))) Then

                IsAcceptableData = True

            Else

                IsAcceptableData = False

            End If
        End If

    End Function

#End Region

#Region " EndString "

    ''' <summary>
    ''' Provides the ability to end a bogus column.
    ''' </summary>
    ReadOnly Property EndString() As String Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.EndString
        Get
            Return _endString
        End Get
    End Property

#End Region

#Region " StartString "

    ''' <summary>
    ''' Provides the ability to start a bogus column.
    ''' </summary>
    ReadOnly Property StartString() As String Implements SEQUEL.Common.Controls.IDragAndDropAdaptor.StartString
        Get
            Return _startString
        End Get
    End Property

#End Region

#Region " Generate Keyword List "

    ''' <summary>
    ''' Produces entity-bracketed keywords in column order. The collection must be non-null because
    ''' it is enumerated directly.
    ''' </summary>
    Public Shared Function GenerateKeywordList(ByVal columns As SEQUELcolumns) As IList(Of String)

        GenerateKeywordList = New List(Of String)

        For Each col As SEQUELcolumn In columns

            GenerateKeywordList.Add( _
                GetFormattedField(col))

        Next

    End Function

#End Region

End Class

#End Region

#Region " CaseBuilder "

''' <summary>
''' Builds a SQL CASE expression that tests one select field against a series of conditions. An
''' empty string is the fallback result.
''' </summary>
Public Class CaseBuilder
    Implements ICaseBuilder

#Region " Members"

    ''' <summary>
    ''' Obtained from the factory once per builder and used to write the field's column reference in
    ''' each WHEN clause.
    ''' </summary>
    Private _columnFormatter As SEQUEL.iSeries.IColumnFormatAdaptor

#End Region

#Region " Constructor "

    Public Sub New()

        _columnFormatter = SEQUEL.iSeries.ColumnFormatAdaptorFactory.GetColumnFormatAdaptor()

    End Sub

#End Region

#Region " GetCaseStatement "

    ''' <summary>
    ''' With no conditions the result is just '' (an empty string literal). Otherwise it is CASE,
    ''' then one WHEN clause per condition in list order, then ELSE '' END. The conditions list must
    ''' not be Nothing, since Count is read first.
    ''' </summary>
    Public Function GetCaseStatement(ByVal field As SEQUEL.iSeries.ISelectClauseInformation, ByVal conditions As IList(Of ICaseCondition)) As String Implements ICaseBuilder.GetCaseStatement

        Dim builder As New System.Text.StringBuilder()

        If conditions.Count > 0 Then

            builder.Append("CASE ")

            For Each cond As ICaseCondition In conditions

                builder.Append(GetCaseClause(field, cond))

            Next

            builder.Append(" ELSE '' END ")

        Else

            builder.Append("''")

        End If

        Return builder.ToString()

    End Function

    Private Function GetCaseClause(ByVal field As SEQUEL.iSeries.ISelectClauseInformation, ByVal condition As ICaseCondition) As String

        ' For a character field COL with Condition "=", Values "A" and Result 'Yes', this produces
        ' " WHEN COL = 'A'  THEN 'Yes'". Result is appended unquoted, so it must already be valid
        ' SQL.
        Dim builder As New System.Text.StringBuilder(" WHEN ")

        builder.Append(_columnFormatter.GetColumnName(field))
        builder.Append(" ")
        builder.Append(condition.Condition)
        builder.Append(" ")
        builder.Append(GetQualifier(field))
        ' Only for quoted, character-type fields are embedded single quotes doubled, so O'Neil
        ' becomes 'O''Neil'. Concatenating "" turns a Nothing Values into an empty string before
        ' Replace is called. Numeric values are inserted bare.
        If GetQualifier(field) = "'" Then
            builder.Append((condition.Values & "").Replace("'", "''"))
        Else
            builder.Append(condition.Values)
        End If
        builder.Append(GetQualifier(field))
        builder.Append(" ")
        builder.Append(" THEN ")
        builder.Append(condition.Result)

        Return builder.ToString()

    End Function

    ''' <summary>
    ''' Returns a single quote for CHAR and VCHAR fields and an empty string for every other type.
    ''' It throws ArgumentNullException when field is Nothing.
    ''' </summary>
    Public Shared Function GetQualifier(ByVal field As SEQUEL.iSeries.ISelectClauseInformation) As String

        If field Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionFieldNull)
        End If

        Select Case field.FieldType

            Case  _
                SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR, _
                SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR

                Return "'"

            Case Else

                Return ""

        End Select

    End Function

#End Region

End Class

#End Region

#Region " FieldTextParser "

''' <summary>
''' Holds only shared parsing helpers. The private constructor keeps it from being instantiated.
''' </summary>
Public NotInheritable Class FieldTextParser

#Region " Constructor "

    Private Sub New()

    End Sub

#End Region


#Region " ParseMergeText "

    ''' <summary>
    ''' Turns merge text such as "Hi &lt;CUSNM&gt;!" into a SQL expression. It locates the first
    ''' StartString and the next EndString, then looks up the name between them. On a match it
    ''' builds the column expression and hands off to a dialect routine. That routine prefixes any
    ''' leading literal text and recursively parses the rest. When no token is found or the name is
    ''' unknown, the whole text becomes one quoted literal.
    ''' </summary>
    Public Shared Function ParseMergeText( _
            ByVal view As SEQUELobject, _
            ByVal mergeText As String, _
            ByVal keywordAdaptor As SEQUEL.Common.Controls.IDragAndDropAdaptor, _
            ByVal mergeInfo As MergeInformation) As String

        Dim result As String = ""
        ' Each call resolves at most one token and recursion handles the rest, so this ends as 0
        ' or 1. It decides whether the text falls back to a literal.
        Dim fieldCount As Integer = 0

        Dim fieldParser As SEQUEL.iSeries.IColumnFormatAdaptor = SEQUEL.iSeries.ColumnFormatAdaptorFactory.GetColumnFormatAdaptor()

        ' The view and adaptor are checked before use. mergeInfo is dereferenced whenever
        ' mergeText is non-null, so it must be supplied in that case.
        ParseMergeTextValidateParameters(view, keywordAdaptor)

        If mergeText IsNot Nothing Then

            ' Counts once per call, recursive calls included. For example, "Hi <CUSNM>!" counts
            ' two: one for the token call and one for the trailing "!".
            mergeInfo.ClauseCount += 1

            Dim n As Integer = mergeText.IndexOf(keywordAdaptor.StartString)
            If n > -1 Then

                Dim startindex As Integer = mergeText.IndexOf(keywordAdaptor.EndString, n + 1)
                If startindex > -1 Then

                    ' Extracts the text between the delimiters. In "Hi <CUSNM>!", n is 3 and
                    ' startindex is 9, so the name starts at index 4 with length 9 - 3 - 1 = 5,
                    ' giving CUSNM.
                    Dim mergeName As String = _
                        mergeText.Substring( _
                            n + keywordAdaptor.StartString.Length, _
                            startindex - n - keywordAdaptor.StartString.Length)

                    Dim mergeColumn As SEQUEL.iSeries.ISelectClauseInformation = _
                        FindField(view, mergeName)

                    ' An unknown name leaves fieldCount at 0, so the entire text, including the
                    ' unmatched token, is emitted as a literal.
                    If mergeColumn IsNot Nothing Then

                        ' Everything after the closing delimiter, such as "!" in the example, is
                        ' parsed later by recursion in the dialect routine.
                        Dim remainingText As String = mergeText.Substring( _
                            startindex + keywordAdaptor.EndString.Length)

                        ' A derived field contributes its expression verbatim and marks the merge
                        ' as containing a function. Plain fields use the formatter's column
                        ' reference.
                        If String.IsNullOrEmpty(mergeColumn.Derived) Then
                            result = fieldParser.GetColumnName(mergeColumn)
                        Else
                            result = mergeColumn.Derived
                            mergeInfo.HasFunction = True
                        End If

                        ' The "*SEQUEL" database gets a comma-separated argument list with CHAR()
                        ' conversion. Every other database gets + concatenation with CONVERT.
                        If view.DataBase = "*SEQUEL" Then

                            ParseMergeTextSEQUEL( _
                                view, _
                                mergeText, _
                                keywordAdaptor, _
                                mergeInfo, _
                                n, _
                                result, _
                                mergeColumn, _
                                remainingText)

                        Else

                            ParseMergeTextOther( _
                                view, _
                                mergeText, _
                                keywordAdaptor, _
                                mergeInfo, _
                                n, _
                                result, _
                                mergeColumn, _
                                remainingText)

                        End If

                        mergeInfo.HasField = True

                        fieldCount += 1

                    End If

                End If

            End If

        Else

            ' A Nothing merge text is treated as empty, so the result becomes '' through the
            ' literal branch below.
            mergeText = ""

        End If

        If fieldCount = 0 Then

            ' Single quotes become backticks so the text cannot end the SQL literal early. For
            ' example, It's becomes 'It`s'.
            result = String.Format(My.Application.Culture, "'{0}'", mergeText.Replace("'", "`"))

        End If


        Return result

    End Function

    Private Shared Sub ParseMergeTextValidateParameters( _
            ByVal view As SEQUELobject, _
            ByVal keywordAdaptor As SEQUEL.Common.Controls.IDragAndDropAdaptor)

        If keywordAdaptor Is Nothing Then
            Throw _
                New ArgumentNullException(My.Resources.ExceptionKeywordAdaptorNull)
        End If

        If view Is Nothing Then
            Throw _
                New ArgumentNullException(My.Resources.ExceptionViewNull)
        End If

    End Sub


    ''' <summary>
    ''' Builds a comma-separated list for the *SEQUEL database. With a character column X, "Hi
    ''' &lt;X&gt;!" yields "'Hi ', X, '!'". resultText is ByRef, so the caller's result receives the
    ''' combined expression.
    ''' </summary>
    Private Shared Sub ParseMergeTextSEQUEL( _
            ByVal view As SEQUELobject, _
            ByVal mergeText As String, _
            ByVal keywordAdaptor As SEQUEL.Common.Controls.IDragAndDropAdaptor, _
            ByVal mergeInfo As MergeInformation, _
            ByVal startIndex As Integer, _
            ByRef resultText As String, _
            ByVal mergeColumn As SEQUEL.iSeries.ISelectClauseInformation, _
            ByVal remainingText As String)

        ' Non-character columns are wrapped in CHAR() so every item in the list is text.
        If (mergeColumn.FieldType <> SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR) AndAlso (mergeColumn.FieldType <> SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR) Then
            resultText = String.Format(My.Application.Culture, "CHAR({0})", resultText)
            mergeInfo.HasFunction = True
        End If

        ' The field expression is recorded before any prefix literal, so Expressions lists the
        ' field first. Literal-only segments handled by recursion add nothing here.
        mergeInfo.Expressions.Add(resultText)

        If startIndex > 0 Then

            ' The text before the token becomes a literal, with single quotes turned into
            ' backticks, and it is recorded in quoted form.
            Dim newText As String = mergeText.Substring(0, startIndex).Replace("'", "`")

            resultText = String.Format(My.Application.Culture, "'{0}', {1}", newText, resultText)
            mergeInfo.Expressions.Add(String.Format(My.Application.Culture, "'{0}'", newText))
            mergeInfo.HasFunction = True

        End If

        If Not String.IsNullOrEmpty(remainingText) Then
            ' The rest of the text is parsed with the same view, adaptor and mergeInfo, so
            ' ClauseCount, flags and Expressions keep accumulating.
            resultText = String.Format( _
                My.Application.Culture, _
                "{0}, {1}", _
                resultText, _
                ParseMergeText(view, remainingText, keywordAdaptor, mergeInfo))
            mergeInfo.HasFunction = True
        End If


    End Sub

    ''' <summary>
    ''' Builds a + concatenation for databases other than *SEQUEL, for example 'Hi ' + X + '!'.
    ''' Unlike the *SEQUEL routine, it records the prefix in Expressions without surrounding quotes.
    ''' </summary>
    Private Shared Sub ParseMergeTextOther( _
            ByVal view As SEQUELobject, _
            ByVal mergeText As String, _
            ByVal keywordAdaptor As SEQUEL.Common.Controls.IDragAndDropAdaptor, _
            ByVal mergeInfo As MergeInformation, _
            ByVal startIndex As Integer, _
            ByRef resultText As String, _
            ByVal mergeColumn As SEQUEL.iSeries.ISelectClauseInformation, _
            ByVal remainingText As String)

        If (mergeColumn.FieldType <> SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR) AndAlso (mergeColumn.FieldType <> SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR) Then

            Select Case mergeColumn.FieldType

                ' Dates and timestamps convert to varchar(12) with style 101. Every other
                ' non-character type converts to varchar(254) with no style.
                Case SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_DATE, SEQUEL.Data.SEQUELcolumn.ColumnDataTypes.COLUMN_TIMESTAMP

                    resultText = String.Format(My.Application.Culture, "CONVERT(varchar({0}), {1}, 101)", 12, resultText)

                Case Else

                    resultText = String.Format(My.Application.Culture, "CONVERT(varchar({0}), {1})", 254, resultText)

            End Select

            mergeInfo.HasFunction = True
        End If

        mergeInfo.Expressions.Add(resultText)

        ' A token at position 0 has no prefix, so nothing is prepended. A later token gets its
        ' preceding text as a quoted literal joined with +.
        If startIndex > 0 Then
            Dim newText As String = mergeText.Substring(0, startIndex).Replace("'", "`")
            resultText = String.Format(My.Application.Culture, "'{0}' + {1}", newText, resultText)
            mergeInfo.Expressions.Add(newText)
            mergeInfo.HasFunction = True
        End If

        If Not String.IsNullOrEmpty(remainingText) Then
            resultText = String.Format( _
                My.Application.Culture, _
                "{0} + {1}", _
                resultText, _
                ParseMergeText(view, remainingText, keywordAdaptor, mergeInfo))
            mergeInfo.HasFunction = True
        End If

    End Sub

    ''' <summary>
    ''' Returns the first select entry whose alias, alternate name or field name equals mergeName,
    ''' ignoring case, or Nothing if none matches. Each of those three properties is compared
    ''' through an instance Equals, so it must be non-null.
    ''' </summary>
    Public Shared Function FindField(ByVal view As SEQUELobject, ByVal mergeName As String) As SEQUEL.iSeries.ISelectClauseInformation

        FindField = Nothing

        Dim fields As IList(Of SEQUEL.iSeries.ISelectClauseInformation) = GetSelectInfo(view)

        For Each field As SEQUEL.iSeries.ISelectClauseInformation In fields

            If (field.FieldAlias.Equals(mergeName, StringComparison.CurrentCultureIgnoreCase)) OrElse _
                (field.AlternateName.Equals(mergeName, StringComparison.CurrentCultureIgnoreCase)) OrElse _
                (field.FieldName.Equals(mergeName, StringComparison.CurrentCultureIgnoreCase)) Then

                FindField = field
                Exit For

            End If

        Next

    End Function

    ''' <summary>
    ''' FormatObject is assigned before GetExpandedSelectInfo is called, so the returned list
    ''' describes this view's select fields.
    ''' </summary>
    Private Shared Function GetSelectInfo(ByVal view As SEQUELobject) As IList(Of SEQUEL.iSeries.ISelectClauseInformation)

        Dim objViewFormatter As SEQUEL.iSeries.IViewFormatAdaptor = _
            SEQUEL.iSeries.ViewFormatFactory.GetViewFormatAdaptor()
        objViewFormatter.FormatObject = view
        GetSelectInfo = objViewFormatter.GetExpandedSelectInfo()

    End Function

#End Region

End Class

#End Region

#Region " MergeInformation "

''' <summary>
''' Accumulates results across one ParseMergeText run and its recursive calls: whether a field or
''' function appeared, how many segments were parsed, and the expressions produced.
''' </summary>
Public Class MergeInformation
    Private _hasField As Boolean
    ''' <summary>
    ''' Incremented by ParseMergeText once per call whenever the text is non-null, so it counts
    ''' parsed segments rather than fields.
    ''' </summary>
    Private _clauseCount As Integer
    Private _hasFunction As Boolean
    ''' <summary>
    ''' Created in the constructor and exposed read-only, so callers add to this one collection
    ''' rather than replacing it.
    ''' </summary>
    Private _expressions As Collection(Of String)

    Public Property HasFunction() As Boolean
        Get
            Return _hasFunction
        End Get
        Set(ByVal value As Boolean)
            _hasFunction = value
        End Set
    End Property

    Public Property ClauseCount() As Integer
        Get
            Return _clauseCount
        End Get
        Set(ByVal value As Integer)
            _clauseCount = value
        End Set
    End Property

    Public Property HasField() As Boolean
        Get
            Return _hasField
        End Get
        Set(ByVal value As Boolean)
            _hasField = value
        End Set
    End Property

    Public ReadOnly Property Expressions() As Collection(Of String)
        Get
            Return _expressions
        End Get
    End Property

#Region " Constructor "

    Public Sub New()

        _expressions = New Collection(Of String)

    End Sub

#End Region

End Class

#End Region

#Region " WizardDataToScriptInfoTranslator "

''' <summary>
''' Copies the wizard's collected settings into the script-builder information object. A single
''' shared instance is handed out through GetObject.
''' </summary>
Friend Class WizardDataToScriptInfoTranslator
    Implements ITranslator(Of WizardData, IScriptBuilderInformation)

#Region " Members "

    Private Shared _translator As WizardDataToScriptInfoTranslator

#End Region

#Region " Constructor "
    Private Sub New()

    End Sub
#End Region

#Region " GetObject "
    Public Shared Function GetObject() As WizardDataToScriptInfoTranslator

        If _translator Is Nothing Then
            _translator = New WizardDataToScriptInfoTranslator()
        End If

        Return _translator

    End Function
#End Region

#Region " Translate "

    ''' <summary>
    ''' Does nothing unless both the wizard data and the target are supplied.
    ''' </summary>
    Public Sub Translate( _
            ByVal fromWizard As WizardData, _
            ByVal toScript As IScriptBuilderInformation) Implements ITranslator(Of WizardData, IScriptBuilderInformation).Translate

        If fromWizard IsNot Nothing AndAlso _
            toScript IsNot Nothing Then

            With toScript

                .FtpFile = fromWizard.FtpXmlFile
                .FtpPassword = fromWizard.FtpPassword
                .FtpServer = fromWizard.FtpServer
                .FtpUserName = fromWizard.FtpUserName
                .FtpLocation = fromWizard.FtpLocation
                .HtmlPage = fromWizard.HtmlPage

                .CreateXml = fromWizard.CreateXml
                ' The new library and view names fill ViewLibrary and ViewName, while ViewObject
                ' receives the view the wizard started from.
                .ViewLibrary = fromWizard.NewLibraryName
                .ViewName = fromWizard.NewViewName
                .ViewObject = fromWizard.OriginalView
                .XmlFileLocation = fromWizard.XmlFileLocation

                .FtpMapPage = fromWizard.FtpMapPage
                ' The map page location comes from application settings, not from the wizard data.
                .MapPageLocation = My.Settings.MapPageLocation

                ' Always starts as Standard. The WebInterface and ViewPoint flags are ORed onto it,
                ' so several script types can be set at once.
                .ScriptType = ScriptBuilderScriptTypes.Standard

                If fromWizard.CreateSwiScript Then

                    .ScriptType = .ScriptType Or ScriptBuilderScriptTypes.WebInterface

                End If

                If fromWizard.CreateVPScript Then

                    .ScriptType = .ScriptType Or ScriptBuilderScriptTypes.ViewPoint

                End If

            End With

        End If

    End Sub

#End Region

End Class

#End Region
