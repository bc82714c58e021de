' Maps a column's metadata (type, length, precision, edit code, edit word) to a grid cell data
' type and a display format string, and opens an attributes dialog for the current view object.
' SharpGridDataType picks the cell type and, as a side effect, sets the form-level
' mbCharAlignRight flag. SharpGridDataFormat takes a data type as its second argument, such as the
' one SharpGridDataType returns, and builds the format from the edit word or edit code. Both
' methods branch on tmpViewObj.DataBase, so the same column can be typed and formatted differently
' for the *SEQUEL, *LOCALSYS and *LOCAL databases. Date format resolution is cached in static
' locals on first use.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports ViewPointNetGauge

Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Data.ConnectionInfo
Imports SEQUEL.Data.OLEDB.SEQUELSQLOledb
Imports SEQUEL.Data.DatabaseAgnosticUtilities
Imports SEQUEL.Data.SQL_utilities
Imports SEQUEL.Data.SelectUtilityFunctions


Partial Public Class frmViewer
	Inherits System.Windows.Forms.Form
	Implements IRegroupGrid
	Implements IFrmViewer
	Implements IGraphDataSource

   ' This function builds the grid cell's formating codes for each column before assigning the fomatting to each cell in column.
   Private Function SharpGridDataFormat(ByRef sqlCol As SEQUELcolumn, ByVal iDataType As Short) As String
      ' numFormat holds the bare number pattern for the numeric edit-code families; it only
      ' becomes the result in the second Select, which adds the sign sections.
      Dim numFormat As String = ""
      Dim g_FormatNumbers As String = ""
      Dim sTempEditWord As String = ""

      ' The empty default means no explicit format. It is also the result for date-typed columns
      ' of length 10 or more, and for Y or W codes on local databases.
      SharpGridDataFormat = ""
      With sqlCol
         sTempEditWord = Trim(.ColumnEditWord)
         If iDataType <> MidaVan.sgDataType.sgDate Then
            If .ColumnEditWord.Length > 0 Then
               ' On the *SEQUEL, *LOCALSYS and *LOCAL databases, a column with an edit word gets
               ' no format string at all.
               If tmpViewObj.DataBase = "*SEQUEL" Or tmpViewObj.DataBase = "*LOCALSYS" Or tmpViewObj.DataBase = "*LOCAL" Then
                  Return ""
               End If
               ' Spaces in the edit word become # digit placeholders, then each & becomes a
               ' literal space; the order keeps those new spaces from turning into digits.
               ' Example: '  /  /  ' becomes '##/##/##' and, once the quotes are stripped below,
               ' ##/##/##.
               sTempEditWord = Trim(Replace(.ColumnEditWord, " ", "#") & "")
               sTempEditWord = Replace(sTempEditWord, "&", " ") & ""
               ' Chr(39) and Chr(34) are the single and double quote. A lone opening quote leaves
               ' an empty edit word.
               If (Strings.Left(sTempEditWord, 1) = Chr(39) Or Strings.Left(sTempEditWord, 1) = Chr(34)) Then
                  If Len(sTempEditWord) >= 2 Then
                     sTempEditWord = Mid(sTempEditWord, 2)
                  Else
                     sTempEditWord = ""
                  End If
               End If
               ' The closing quote is only removed while two or more characters remain, so an edit
               ' word of two quotes returns a single quote.
               If (Strings.Right(sTempEditWord, 1) = Chr(39) Or Strings.Right(sTempEditWord, 1) = Chr(34)) Then
                  If Len(sTempEditWord) >= 2 Then
                     sTempEditWord = Strings.Left(sTempEditWord, (Len(sTempEditWord) - 1))
                  End If
               End If
               Return sTempEditWord
            End If

            ' The edit code picks the pattern family; it is only used when the column has no edit
            ' word.
            g_FormatNumbers = .ColumnEditCode

            ' Binary columns get the General format before any edit code is looked at.
            If .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
               Return "General" 'format for no edit code
            End If

            ' A blank edit code with no edit word is treated like the J code.
            If g_FormatNumbers = Chr(32) And Len(sTempEditWord) = 0 Then 'interpret space as J format if no edit word
               g_FormatNumbers = "J"
            End If

            ' X, Y, W, Z and unknown codes write the result directly. The numeric families (1-4,
            ' A-D, J-M, N-Q) only build numFormat here.
            Select Case g_FormatNumbers
               Case "X"
                  ' X zero-fills to the column length, with positive and negative sections. Length
                  ' 5 gives "00000 ;00000 ".
                  SharpGridDataFormat = New String("0"c, .ColumnDataLength) & " ;" & New String("0"c, .ColumnDataLength) & " "
               Case "Y"
                  ' Y date masks apply only to non-local databases. Length 6 gives ##/##/##,
                  ' length 8 gives ##/##/####, and any other length gives General.
                  If Not (tmpViewObj.DataBase = "*SEQUEL" Or tmpViewObj.DataBase = "*LOCALSYS" Or tmpViewObj.DataBase = "*LOCAL") Then
                     If .ColumnDataLength = 6 Then
                        SharpGridDataFormat = "##/##/##"
                     ElseIf .ColumnDataLength = 8 Then
                        SharpGridDataFormat = "##/##/####"
                     Else
                        SharpGridDataFormat = "General"
                     End If
                  End If
               Case "W"
                  If Not (tmpViewObj.DataBase = "*SEQUEL" Or tmpViewObj.DataBase = "*LOCALSYS" Or tmpViewObj.DataBase = "*LOCAL") Then
                     ' W masks by length: 5 gives ##/###, 6 gives ####/##, 7 gives ####/###, 8
                     ' gives ####/##/##.
                     If .ColumnDataLength = 5 Then
                        SharpGridDataFormat = "##/###"
                     ElseIf .ColumnDataLength = 6 Then
                        SharpGridDataFormat = "####/##"
                     ElseIf .ColumnDataLength = 7 Then
                        iDataType = MidaVan.sgDataType.sgDate
                        SharpGridDataFormat = "####/###"
                     ElseIf .ColumnDataLength = 8 Then
                        SharpGridDataFormat = "####/##/##"
                     Else
                        SharpGridDataFormat = "General"
                     End If
                  End If
               Case "Z"
                  ' Z uses # placeholders, so leading zeros are suppressed rather than padded as
                  ' with X.
                  SharpGridDataFormat = New String("#"c, .ColumnDataLength) & " ;" & New String("#"c, .ColumnDataLength) & " "
               ' Grouped pattern. Precision 2 gives #,###.00; precision 0 gives #,##0, which keeps
               ' one digit for zero.
               Case "1", "J", "N", "A"
                  If .ColumnDataPrecision > 0 Then
                     numFormat = "#,###." & New String("0"c, .ColumnDataPrecision)
                  Else
                     numFormat = "#,##0"
                  End If
               ' Like the first family, but with precision 0 it stays #,### with no forced digit.
               Case "2", "K", "O", "B"
                  numFormat = "#,###"
                  If .ColumnDataPrecision > 0 Then
                     numFormat = numFormat & "." & New String("0"c, .ColumnDataPrecision)
                  End If
               Case "3", "L", "P", "C"
                  If .ColumnDataPrecision > 0 Then
                     ' Ungrouped, with integer digits equal to length minus precision. Length 7
                     ' with precision 2 gives #####.00.
                     numFormat = New String("#"c, .ColumnDataLength - .ColumnDataPrecision) & "." & New String("0"c, .ColumnDataPrecision)
                  Else
                     ' With precision 0 the last integer place is a forced 0. Length 5 gives
                     ' ####0.
                     numFormat = New String("#"c, .ColumnDataLength - (.ColumnDataPrecision + 1)) & "0"
                  End If
               Case "4", "M", "Q", "D", " ", Nothing
                  ' Ungrouped with all-optional integer digits. Length 5 with precision 0 gives
                  ' #####.
                  numFormat = New String("#"c, .ColumnDataLength - .ColumnDataPrecision)
                  If .ColumnDataPrecision > 0 Then
                     numFormat = numFormat & "." & New String("0"c, .ColumnDataPrecision)
                  End If
               Case Else
                  SharpGridDataFormat = "General" 'format for no edit code
            End Select

            'Add the currency symbol to the number to be formated.
            If Len(Trim(.ColumnEditCurSym)) > 0 Then
               numFormat = .ColumnEditCurSym & numFormat
            End If
            ' This Select tests the original ColumnEditCode, not g_FormatNumbers, so a blank code
            ' reaches the " " case here, which builds the same sections as J.
            Select Case .ColumnEditCode
               Case "1", "2", "3", "4"
                  If .ColumnType <> SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                     ' Codes 1-4 use the same pattern for both sections, each with a trailing
                     ' space.
                     SharpGridDataFormat = numFormat & " ;" & numFormat & " "
                  End If
               Case "A", "B", "C", "D"
                  If .ColumnType <> SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                     ' Codes A-D end the negative section with an escaped CR, and pad the positive
                     ' section with two spaces, the width of that suffix.
                     SharpGridDataFormat = numFormat & "  ;" & numFormat & "\C\R"
                  End If
               Case "J", "K", "L", "M", " ", Nothing
                  If .ColumnType <> SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                     ' Codes J-M put a trailing minus on negatives. J with precision 2 gives
                     ' "#,###.00 ;#,###.00-".
                     SharpGridDataFormat = numFormat & " ;" & numFormat & "-"
                  End If
               Case "N", "O", "P", "Q"
                  ' Codes N-Q return the bare pattern with no separate negative section.
                  SharpGridDataFormat = numFormat
            End Select
         ' Date-typed columns shorter than 10 take their format from CreateDateFormat.
         ElseIf .ColumnDataLength < 10 Then
            SharpGridDataFormat = CreateDateFormat()
         Else
            SharpGridDataFormat = ""
         End If

      End With
   End Function

   Private Function SharpGridDataType(ByRef sqlCol As SEQUELcolumn) As MidaVan.sgDataType
      ' Static locals keep their values across calls on the same form. The date format is resolved
      ' from the view and connection on the first date column only, and every later date column
      ' reuses it. Both the *SEQUEL branch and the general branch share this flag, so whichever
      ' runs first decides.
      Static mg_bStaticJobDateFormat As Boolean
      Static ExecDateFmtA As String = ""
      Dim strDefault As String = ""
      Dim strEditWord As String = ""

      ' The flag is reset on every call and only set true by branches that want right alignment,
      ' so it must be read after each call.
      mbCharAlignRight = False
      With sqlCol
         strEditWord = .ColumnEditWord

         ' Select Case True takes the first true case, so order matters. The *SEQUEL database has
         ' its own nested rules. Elsewhere the edit code is tested before the column type, so a
         ' packed column with edit code Y becomes a right-aligned string.
         Select Case True
            Case tmpViewObj.DataBase = "*SEQUEL"
               ' Agnostic
               If .ColumnEditCode = "Y" Or .ColumnEditCode = "W" Or .ColumnEditCode = "X" Then
                  SharpGridDataType = MidaVan.sgDataType.sgString
                  mbCharAlignRight = True
               ' Edit codes 5 through 9 are compared as strings and make the column a
               ' right-aligned string.
               ElseIf .ColumnEditCode >= "5" And .ColumnEditCode <= "9" Then
                  SharpGridDataType = MidaVan.sgDataType.sgString
                  mbCharAlignRight = True
               ' Any edit word forces a string type, right-aligned, whatever the column type.
               ElseIf .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR Or Len(strEditWord) > 0 Then
                  SharpGridDataType = MidaVan.sgDataType.sgString
                  If Len(strEditWord) > 0 Then
                     mbCharAlignRight = True
                  End If
               ElseIf .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_DATE Then
                  If mg_bStaticJobDateFormat = False Then
                     ' get the job defined date format from the connection long data type type row.
                     ExecDateFmtA = tmpViewObj.ExecDateFmtA

                     ' *JOB and *FIELD defer to the connection's job date format.
                     If ExecDateFmtA = "*JOB" Or ExecDateFmtA = "*FIELD" Then
                        ExecDateFmtA = tmpConnection.JobDateFmtA
                     End If
                     mg_bStaticJobDateFormat = True
                  End If

                  ' Apply Julian General date format based on the connection job formats.
                  Select Case ExecDateFmtA
                     ' Julian formats show as right-aligned text; every other format keeps a real
                     ' date type.
                     Case "*JL1", "*JUL"
                        SharpGridDataType = MidaVan.sgDataType.sgString
                        mbCharAlignRight = True
                     Case Else
                        SharpGridDataType = MidaVan.sgDataType.sgDate
                  End Select

                  ' Apply Field definition first if set there 
                  If tmpViewObj.ExecDateFmtA = "*FIELD" And .ColumnDataLength >= 10 Then
                     SharpGridDataType = MidaVan.sgDataType.sgString
                     mbCharAlignRight = True
                  End If

               ' On *SEQUEL, binary columns are always Single regardless of length.
               ElseIf .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY Then
                  SharpGridDataType = MidaVan.sgDataType.sgSingle
               ElseIf .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED Then
                  If .ColumnDataPrecision = 0 Then
                     ' On *SEQUEL there is no Integer step: length 7 with precision 0 becomes
                     ' Double, where the general branch below gives Integer.
                     If .ColumnDataLength < 5 Then     'short
                        SharpGridDataType = MidaVan.sgDataType.sgShort
                     ElseIf .ColumnDataLength <= 15 Then  'double
                        SharpGridDataType = MidaVan.sgDataType.sgDouble
                     Else
                        SharpGridDataType = MidaVan.sgDataType.sgDecimal
                     End If
                  Else
                     If .ColumnDataLength <= 15 Then  'double
                        SharpGridDataType = MidaVan.sgDataType.sgDouble
                     Else
                        SharpGridDataType = MidaVan.sgDataType.sgDecimal
                     End If
                  End If
               Else  ' This case should catch All the ColumnTypeText, ColumnTypeMemex data types.
                  ' Catch All and set the cells to string as no default determined.
                  SharpGridDataType = MidaVan.sgDataType.sgString
               End If
            ' Outside *SEQUEL, the Y, W and X date-style edit codes show as right-aligned strings.
            Case .ColumnEditCode = "Y" Or .ColumnEditCode = "W" Or .ColumnEditCode = "X"
               ' IBM i Year 4 digit Date field formated as number.
               SharpGridDataType = MidaVan.sgDataType.sgString
               mbCharAlignRight = True
            Case .ColumnEditCode >= "5" And .ColumnEditCode <= "9"
               SharpGridDataType = MidaVan.sgDataType.sgString
               mbCharAlignRight = True
            Case .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR Or Len(strEditWord) > 0 ' Yes/No is treated as a character for Sharpgrid handling of text alignment
               SharpGridDataType = MidaVan.sgDataType.sgString
               If Len(strEditWord) > 0 Then
                  mbCharAlignRight = True
               End If
            Case .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR
               SharpGridDataType = MidaVan.sgDataType.sgString
            Case .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_DATE
               If mg_bStaticJobDateFormat = False Then
                  ' get the job defined date format from the connection long data type type row.
                  ExecDateFmtA = tmpViewObj.ExecDateFmtA

                  If ExecDateFmtA = "*JOB" Or ExecDateFmtA = "*FIELD" Then
                     ExecDateFmtA = tmpConnection.JobDateFmtA
                  End If
                  ' IBM i-like database types, or a first date column of length 10 or more, force
                  ' *ISO over the job format. This is evaluated only once, because of the static
                  ' flag.
                  If tmpViewObj.DatabaseType = "*ISERIES" Or tmpViewObj.DatabaseType = "*DB2" Or tmpViewObj.DatabaseType = "*ADS" Or .ColumnDataLength >= 10 Then
                     '  default to ISO for IBM i and legacy systems. Might make this configurable in the future 
                     ExecDateFmtA = "*ISO"
                  End If
                  mg_bStaticJobDateFormat = True
               End If

               ' Apply Julian General date format based on the connection job formats.
               Select Case ExecDateFmtA
                  ' These formats display as right-aligned strings. Any other format yields a date
                  ' type, which SharpGridDataFormat then formats with CreateDateFormat when the
                  ' length is under 10.
                  Case "*ISO", "*JL1", "*JUL", "*JIS", "*YMD"
                     SharpGridDataType = MidaVan.sgDataType.sgString
                     mbCharAlignRight = True
                  Case Else
                     SharpGridDataType = MidaVan.sgDataType.sgDate
               End Select
            Case .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY
               ' Binary length 4 gives Single; length 8 gives Double.
               If .ColumnDataLength > 7 Then
                  SharpGridDataType = MidaVan.sgDataType.sgDouble
               Else
                  SharpGridDataType = MidaVan.sgDataType.sgSingle
               End If
            Case .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED Or .ColumnType = SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED
               ' Whole numbers widen with length: 4 gives Short, 7 gives Integer, 12 gives Double,
               ' and 20 gives Decimal.
               If .ColumnDataPrecision = 0 Then
                  If .ColumnDataLength < 5 Then
                     SharpGridDataType = MidaVan.sgDataType.sgShort
                  ElseIf .ColumnDataLength < 10 Then
                     SharpGridDataType = MidaVan.sgDataType.sgInteger
                  ElseIf .ColumnDataLength <= 15 Then
                     SharpGridDataType = MidaVan.sgDataType.sgDouble
                  Else
                     SharpGridDataType = MidaVan.sgDataType.sgDecimal
                  End If
               Else
                  ' Fractional numbers of up to 15 digits become Double; longer ones become
                  ' Decimal.
                  If .ColumnDataLength <= 15 Then
                     SharpGridDataType = MidaVan.sgDataType.sgDouble
                  Else
                     SharpGridDataType = MidaVan.sgDataType.sgDecimal
                  End If
               End If
            Case Else

               SharpGridDataType = MidaVan.sgDataType.sgString

         End Select

      End With

      ' The type name is built only for the debug trace below and does not change the returned
      ' value.
      Select Case SharpGridDataType
         Case MidaVan.sgDataType.sgEmpty
            strDefault = "Empty"
         Case MidaVan.sgDataType.sgNull
            '' No Code
         Case MidaVan.sgDataType.sgBoolean
            strDefault = "Boolean"
         Case MidaVan.sgDataType.sgShort
            strDefault = "Short"
         Case MidaVan.sgDataType.sgInteger
            strDefault = "Long"
         Case MidaVan.sgDataType.sgCurrency
            strDefault = "Currency"
         Case MidaVan.sgDataType.sgSingle
            strDefault = "Float"
         Case MidaVan.sgDataType.sgDouble
            strDefault = "Double"
         Case MidaVan.sgDataType.sgDecimal
            strDefault = "Decimal"
         Case MidaVan.sgDataType.sgDate
            strDefault = "DateTime"
         Case MidaVan.sgDataType.sgString
            strDefault = "String"
         Case MidaVan.sgDataType.sgObject
            '' No Code
         Case MidaVan.sgDataType.sgError
            '' No Code
         Case MidaVan.sgDataType.sgBinary
            strDefault = "Binary"
         Case MidaVan.sgDataType.sgVariant
            '' No Code
         Case MidaVan.sgDataType.sgByte
            strDefault = "Byte"

      End Select
      ' Traces column name, source type, chosen grid type, length, precision, edit code, edit word
      ' and the alignment flag.
      DebugPrint($"frmViewer_sgDataType: {sqlCol.ColumnDisplayName} isT=[{sqlCol.ColumnTypeA}] sgT=[{strDefault}] L=[{sqlCol.ColumnDataLength}] P=[{sqlCol.ColumnDataPrecision}] EC=[{sqlCol.ColumnEditCode}] EW=[{sqlCol.ColumnEditWord}] CAR=[{mbCharAlignRight}]")

   End Function



   ''' <summary>
   ''' Opens the attributes dialog for the viewer's current object, owned by this form or, when
   ''' given a handle, by a host window.
   ''' </summary>
   Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)

      CursorWait()
      Dim ObjectAttributes As New frmObjAtr
      ObjectAttributes.atrViewObj = tmpViewObj
      ObjectAttributes.mbExplorerAttributes = False

      ' The object type sets showtabs: templates and client reports get 4, tables and client
      ' tables 2, unknown objects 0, and everything else 1.
      Select Case tmpViewObj.ObjectType
         Case SEQUELobject.ObjectTypeEnum.Template
            ObjectAttributes.showtabs = 4

         Case SEQUELobject.ObjectTypeEnum.ClientReport
            ObjectAttributes.showtabs = 4

         Case SEQUELobject.ObjectTypeEnum.ClientTable, SEQUELobject.ObjectTypeEnum.Table
            ObjectAttributes.showtabs = 2

         Case SEQUELobject.ObjectTypeEnum.Unknown
            ObjectAttributes.showtabs = 0

         Case Else
            ObjectAttributes.showtabs = 1
      End Select

      ' With no handle the viewer owns the modal dialog. Otherwise the host window, wrapped as an
      ' owner, keeps the dialog modal to it.
      If tmpCOMhWnd = 0 Then
         ObjectAttributes.ShowDialog(Me)
      Else
         ObjectAttributes.ShowDialog(New WindowWrapper(New IntPtr(tmpCOMhWnd)))
         If tmpCOMhWnd <> 0 Then
            ' A wParam of -1 (true) redraws the host window's title bar as
            ' active once the modal dialog has closed.
            SendMessage(tmpCOMhWnd, WM_NCACTIVATE, -1, 0)
         End If
      End If
      ' Returns the viewer to the front after the modal dialog closes.
      Me.BringToFront()

      ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
      ' explicitly.
      ObjectAttributes.Dispose()
      ObjectAttributes = Nothing
   End Sub




End Class
