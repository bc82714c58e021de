' Derives how one data-layer column should be presented: a .NET data type, right alignment,
' precision, a format mask, a currency symbol and percent, rank and total flags. The constructor
' runs three steps in a fixed order. SetDataType fills length, edit word, precision and type.
' SetSpecialFormat reads the column headings and edit word into flags. SetFormatMask then builds a
' mask from the type, length, precision and edit code decided earlier. Views on the *SEQUEL
' database and views on other databases follow separate type and mask rules. Date handling also
' consults the view's execution date format and the connection's job date format and separator.
Imports SEQUEL.Data.SEQUELconnection

Imports SEQUEL.Common.Utilities.Utility

''' <summary>
''' Provide the presentation layer column based off the data layers column
''' </summary>
Public Class FormattedColumn
    Implements IFormattedColumn

#Region " Constants"

    ''' <summary>
    ''' Database name compared with the parent view's DataBase to choose between the SEQUEL rules
    ''' and the rules for other databases, both for types and for masks.
    ''' </summary>
    Private Const SequelDatabase As String = "*SEQUEL"

    ''' <summary>
    ''' Date format and separator keywords as returned by the view and the connection; *JOB and
    ''' *FIELD mean the job's own format and are resolved before any comparison with the concrete
    ''' formats below.
    ''' </summary>
    Private Const STR_STAR_JOB As String = "*JOB"
    Private Const StarField As String = "*FIELD"
    Private Const STR_JL1 As String = "*JL1"
    Private Const STR_JUL As String = "*JUL"
    Private Const STR_ISERIES As String = "*ISERIES"
    Private Const STR_DB2 As String = "*DB2"
    Private Const STR_ISO As String = "*ISO"
    Private Const STR_JIS As String = "*JIS"
    Private Const STR_YMD As String = "*YMD"
    Private Const STR_BLANK As String = "*BLANK"
    Private Const STR_NONE As String = "*NONE"
    ''' <summary>
    ''' Separator used when the job separator is *JOB.
    ''' </summary>
    Private Const STR_BACKSLASH As String = "/"

    ''' <summary>
    ''' Locale item requested in CreateDateFormat to read the short date pattern.
    ''' </summary>
    Private Const LOCALE_SSHORTDATE As Integer = &H1F
    ''' <summary>
    ''' Tokens searched for in the short date pattern; the lowercase mask tokens come from calling
    ''' ToLower on these.
    ''' </summary>
    Private Const STR_YYYY As String = "YYYY"
    Private Const STR_Yy As String = "yy"
    Private Const STR_Y As String = "y"
    Private Const STR_MMMM As String = "MMMM"
    Private Const STR_MMM As String = "MMM"
    Private Const STR_MM As String = "MM"
    Private Const STR_M As String = "m"
    Private Const STR_DDDD As String = "DDDD"
    Private Const STR_DDD As String = "DDD"
    Private Const STR_DD As String = "DD"
    Private Const STR_D As String = "d"
    Private Const STR_MDY As String = "*MDY"
    Private Const STR_DMY As String = "*DMY"
    Private Const STR_USA As String = "*USA"
    Private Const STR_Mmddyyyy As String = "mm/dd/yyyy"
    Private Const STR_Yyyymmdd As String = "yyyy-mm-dd"
    Private Const STR_EUR As String = "*EUR"
    Private Const STR_Ddmmyyyy As String = "dd.mm.yyyy"

#End Region

#Region " Private Members"
    ''' <summary>
    ''' Supplies the database name, execution date format and connection used during construction;
    ''' read-only afterwards.
    ''' </summary>
    Private _parentView As Data.SEQUELobject
    Private _SEQUELColumn As Data.SEQUELcolumn

    Private _dataType As System.Type
    Private _isRightAlign As Boolean
    ''' <summary>
    ''' Starts empty in SetFormatMask and stays empty for String columns.
    ''' </summary>
    Private _formatMask As String
    Private _editWord As String
    ''' <summary>
    ''' Only GetBinaryDataType sets this, so non-numeric columns keep 0, which the mask builders
    ''' read as no decimal places.
    ''' </summary>
    Private _precision As Integer
    Private _length As Integer
    ''' <summary>
    ''' Bit flags OR-ed together by the SetSpecialFlag methods; several can be set on one column.
    ''' </summary>
    Private _specialFormatFlag As SpecialFormatFlags

    ''' <summary>
    ''' Not assigned here; held only for callers through ParentColumn.
    ''' </summary>
    Private _parentColumn As IFormattedColumn
    ''' <summary>
    ''' Filled from the column's edit currency symbol when a numeric mask is built.
    ''' </summary>
    Private _currencySymbol As String
#End Region

#Region " Constructors"

    ''' <summary>
    ''' Order matters: SetDataType must run first because SetSpecialFormat reads _editWord, and
    ''' SetFormatMask reads _dataType, _length and _precision, all of which SetDataType fills.
    ''' </summary>
    Public Sub New(ByVal setParentView As Data.SEQUELobject, ByVal setColumn As Data.SEQUELcolumn)
        MyBase.new()
        validateNewParameters(setParentView, setColumn)
        _parentView = setParentView
        _SEQUELColumn = setColumn
        SetDataType()
        SetSpecialFormat()
        SetFormatMask()
    End Sub

    ''' <summary>
    ''' Rejects a Nothing argument before any field is set, so the derivation steps can dereference
    ''' both.
    ''' </summary>
    Private Sub validateNewParameters(ByVal setParentView As Data.SEQUELobject, ByVal setColumn As Data.SEQUELcolumn)
        If setParentView Is Nothing Then
            Throw New ArgumentNullException("Parent view cannot be null.")
        End If

        If setColumn Is Nothing Then
            Throw New ArgumentNullException("Column cannot be null.")
        End If
    End Sub

#End Region

#Region " Properties"

    Public Property CurrencySymbol() As String Implements IFormattedColumn.CurrencySymbol
        Get
            Return _currencySymbol
        End Get
        Set(ByVal Value As String)
            _currencySymbol = Value
        End Set
    End Property

    Public Property DataType() As System.Type Implements IFormattedColumn.DataType
        Get
            Return _dataType
        End Get
        Set(ByVal Value As System.Type)
            _dataType = Value
        End Set
    End Property

    Public Property EditWord() As String Implements IFormattedColumn.EditWord
        Get
            Return _editWord
        End Get
        Set(ByVal Value As String)
            _editWord = Value
        End Set
    End Property

    Public Property FormatMask() As String Implements IFormattedColumn.FormatMask
        Get
            Return _formatMask
        End Get
        Set(ByVal Value As String)
            _formatMask = Value
        End Set
    End Property

    Public Property IsRightAlign() As Boolean Implements IFormattedColumn.IsRightAlign
        Get
            Return _isRightAlign
        End Get
        Set(ByVal Value As Boolean)
            _isRightAlign = Value
        End Set
    End Property

    Public Property Length() As Integer Implements IFormattedColumn.Length
        Get
            Return _length
        End Get
        Set(ByVal Value As Integer)
            _length = Value
        End Set
    End Property


    Public Property ParentColumn() As IFormattedColumn Implements IFormattedColumn.ParentColumn
        Get
            Return _parentColumn
        End Get
        Set(ByVal Value As IFormattedColumn)
            _parentColumn = Value
        End Set
    End Property

    Public ReadOnly Property ParentView() As Data.SEQUELobject Implements IFormattedColumn.ParentView
        Get
            Return _parentView
        End Get
    End Property

    Public Property Precision() As Integer Implements IFormattedColumn.Precision
        Get
            Return _precision
        End Get
        Set(ByVal Value As Integer)
            _precision = Value
        End Set
    End Property

    Public Property SpecialFormatFlag() As SpecialFormatFlags Implements IFormattedColumn.SpecialFormatFlag
        Get
            Return _specialFormatFlag
        End Get
        Set(ByVal Value As SpecialFormatFlags)
            _specialFormatFlag = Value
        End Set
    End Property

    Public ReadOnly Property SEQUELColumn() As Data.SEQUELcolumn Implements IFormattedColumn.SEQUELColumn
        Get
            Return _SEQUELColumn
        End Get
    End Property

#End Region

#Region " Public Functions"

    ''' <summary>
    ''' Picks the most descriptive non-empty name: alias first, then alternate name, falling back to
    ''' the plain column name as it is.
    ''' </summary>
    Public Function GetBestColumnName() As String Implements IFormattedColumn.GetBestColumnName
        Dim ret As String
        If Not String.IsNullOrEmpty(SEQUELColumn.ColumnAlias) Then
            ret = SEQUELColumn.ColumnAlias
        ElseIf Not String.IsNullOrEmpty(SEQUELColumn.ColumnAltName) Then
            ret = SEQUELColumn.ColumnAltName
        Else
            ret = SEQUELColumn.ColumnName
        End If
        Return ret
    End Function

#End Region

#Region " Private  Data Type Functions"

    ''' <summary>
    ''' Length and edit word are copied first because both type functions and the later mask
    ''' functions read them from the fields.
    ''' </summary>
    Private Sub SetDataType()
        _length = _SEQUELColumn.ColumnDataLength
        _editWord = _SEQUELColumn.ColumnEditWord
        If _parentView Is Nothing OrElse _parentView.DataBase = SequelDatabase Then
            _dataType = GetDataTypeSEQUEL()
        Else
            _dataType = GetDataTypeOther()
        End If
    End Sub

    ''' <summary>
    ''' Edit codes are tested before column type, so a numeric column with a date or Julian edit
    ''' code is returned as String. A non-empty edit word also forces String for any column not
    ''' caught by the edit code tests. Example: a packed column with edit code "Y" becomes a
    ''' right-aligned String and never reaches GetBinaryDataType.
    ''' </summary>
    Private Function GetDataTypeSEQUEL() As System.Type
        Dim ret As System.Type
        _editWord = _SEQUELColumn.ColumnEditWord

        If _SEQUELColumn.ColumnEditCode = "Y" OrElse _SEQUELColumn.ColumnEditCode = "W" Then ' Always treat date as string with no conversion
            ret = GetType(String)

            _isRightAlign = True
        ElseIf _SEQUELColumn.ColumnEditCode >= "5" AndAlso _SEQUELColumn.ColumnEditCode <= "9" Then ' JL1, JUL, ISO, USA, EUR 
            ret = GetType(String)
            _isRightAlign = True

        ElseIf _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR OrElse _editWord.Length > 0 Then
            ret = GetType(String)
            If _editWord.Length > 0 Then
                _isRightAlign = True
            End If

        ElseIf _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_DATE Then
            ret = GetDataTypeSEQUELDate()
        ElseIf _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT Then
            ret = GetType(Double)
        ElseIf _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY _
         OrElse _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED _
        OrElse _SEQUELColumn.ColumnType = Data.SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED Then
            ret = GetBinaryDataType()
        Else
            ret = GetType(String)
        End If


        Return ret
    End Function

    ''' <summary>
    ''' *JOB and *FIELD are first replaced by the job's format. Julian formats then stay String, and
    ''' every other format maps to Date. Separately, an execution format of *FIELD on a column at
    ''' least 10 long forces a right-aligned String, overriding the Date choice. Example: exec
    ''' *FIELD, job *MDY, length 10 gives Date from the Select, then String from the final test.
    ''' </summary>
    Private Function GetDataTypeSEQUELDate() As System.Type
        Dim sExecDateFormat As String = _parentView.ExecDateFmtA
        Dim sDateFormat As String = sExecDateFormat
        If sDateFormat = STR_STAR_JOB Or sDateFormat = StarField Then
            sDateFormat = _parentView.SEQUELconnection.JobDateFmtA
        End If

        Dim ret As System.Type
        ' Getting a string back, then format it
        Select Case sDateFormat
            Case STR_JL1, STR_JUL
                ret = GetType(String)
                _isRightAlign = True
            Case Else
                ret = GetType(Date)
        End Select

        ' Uses the original execution format, not the resolved one, so this fires only when the
        ' view itself says *FIELD.
        If sExecDateFormat = StarField And _SEQUELColumn.ColumnDataLength >= 10 Then
            ret = GetType(String)
            _isRightAlign = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Chooses the type by digit count and scale, and stores precision for the mask builders.
    ''' Examples: precision 0 and length 4 gives Short; length 9 with precision 2 gives Double;
    ''' length 16 or more gives Decimal whatever the precision.
    ''' </summary>
    Private Function GetBinaryDataType() As System.Type
        Dim ret As System.Type
        _precision = _SEQUELColumn.ColumnDataPrecision

        If _precision = 0 Then
            ' Integers under 5 digits fit in a Short, 5 to 15 digits use Double, and beyond that
            ' Decimal keeps every digit.
            If _length < 5 Then
                ret = GetType(Short)
            ElseIf _length <= 15 Then
                ret = GetType(Double)
            Else
                ret = GetType(Decimal)
            End If
        Else
            If _length <= 15 Then
                ret = GetType(Double)
            Else
                ret = GetType(Decimal)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Unlike the SEQUEL path, edit codes and edit words play no part in the type here; only the
    ''' column type and, for dates, the platform decide.
    ''' </summary>
    Private Function GetDataTypeOther() As System.Type
        Dim ret As System.Type
        Select Case _SEQUELColumn.ColumnType
            Case Data.SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR
                ret = GetType(String)
            Case Data.SEQUELcolumn.ColumnDataTypes.COLUMN_DATE
                ret = GetDataTypeOtherDate()

            Case Data.SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                If _length > 8 Then
                    ret = GetType(Double)
                Else
                    ret = GetType(Double)
                End If
            Case Data.SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, _
                Data.SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, _
                 Data.SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                ret = GetBinaryDataType()

            Case Else
                ret = GetType(String)
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' On an *ISERIES or *DB2 platform the format is always forced to *ISO, so dates arrive as
    ''' right-aligned strings. Elsewhere a column shorter than 10 is also treated as *ISO. Only a
    ''' column of 10 or more with an *MDY, *DMY, *USA or *EUR style format becomes Date. Example:
    ''' length 10 with job format *USA gives Date, while the same column with *YMD gives String.
    ''' </summary>
    Private Function GetDataTypeOtherDate() As System.Type
        Dim ret As System.Type

        Dim sExecDateFormat As String = _parentView.ExecDateFmtA

        Select Case sExecDateFormat
            Case STR_STAR_JOB, StarField
                sExecDateFormat = _parentView.SEQUELconnection.JobDateFmtA
        End Select

        ' Getting a string back, then format it
        Dim sCurSysInfo As String = CType(_parentView.SEQUELconnection.DatabaseInfo(_parentView.DataBase, Data.SEQUELconnection.DBinfoEnum.DB_platformType), String)

        Select Case sCurSysInfo
            Case STR_ISERIES, STR_DB2
                sExecDateFormat = STR_ISO
            Case Else
                If _length < 10 Then ' days since 1/1/0001
                    sExecDateFormat = STR_ISO ' For lack of anything better to do     
                End If
        End Select


        Select Case sExecDateFormat
            Case STR_ISO, STR_JL1, STR_JUL, STR_JIS, STR_YMD ' 2008-02-28, 2008059,99059, 2008-02-28, 990328
                ret = GetType(String)
                _isRightAlign = True

            Case Else ' *MDY *DMY *USA *EUR
                ' Switch to date format so compares to SEQUEL
                ret = GetType(Date)
        End Select
        Return ret
    End Function


#End Region

#Region " Private Format Mask Functions"

    ''' <summary>
    ''' Only non-String types get a mask. Dates get a locale-based mask only when the column is
    ''' shorter than 10. Numbers on non-SEQUEL databases first try the edit word. Otherwise the edit
    ''' code picks a base mask, a currency prefix is added, and SetFormatMaskNegative writes the
    ''' final _formatMask. FLOAT columns without an edit-word mask end with an empty mask.
    ''' </summary>
    Private Sub SetFormatMask()
        _formatMask = ""
        Dim sEdit As String, sMask As String, isMaskSet As Boolean
        If _dataType IsNot GetType(String) Then
            With _SEQUELColumn
                If _dataType Is GetType(Date) Then
                    If _SEQUELColumn.ColumnDataLength < 10 Then
                        _formatMask = CreateDateFormat()
                    End If

                Else
                    If _parentView.DataBase <> SequelDatabase Then
                        isMaskSet = SetNonDateFormatMaskOther()
                    End If

                    If isMaskSet = False Then
                        If .ColumnType <> Data.SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT Then
                            sEdit = .ColumnEditCode
                            Dim sBaseEdit As String = sEdit
                            ' A blank edit code with no edit word takes the base layout of "J",
                            ' while the original blank code is still passed on, and the negative
                            ' step gives it the same trailing-minus layout.
                            If sBaseEdit = " " AndAlso _editWord.Length = 0 Then ' blank, but can't SQL on blank char
                                sBaseEdit = "J"
                            End If
                            ' For "X", "Z", "Y", "W" and unknown codes the base function writes
                            ' _formatMask itself and returns "". SetFormatMaskNegative has no case
                            ' for those codes, so that mask is kept; the currency step still
                            ' records CurrencySymbol.
                            sMask = SetBaseFormat(isMaskSet, sBaseEdit)
                            sMask = SetFormatMaskCurrency(sMask)
                            SetFormatMaskNegative(sMask, sEdit)
                        End If
                        isMaskSet = True
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Maps an edit code to a layout. The comma and digit-placeholder codes return a string for the
    ''' caller to extend, while zero-fill, blank-fill and date codes write _formatMask directly.
    ''' Example: "X" with length 5 gives "00000 ;00000 ", and "Z" with length 5 gives "##### ;#####
    ''' ".
    ''' </summary>
    Private Function SetBaseFormat(ByVal isMaskSet As Boolean, ByVal sEdit As String) As String
        Dim ret As String = ""
        Select Case sEdit
            Case "X" ' Do not suppress zeros and do not add commas
                _formatMask = String.Format("{0} ;{0} ", New String("0"c, _length))
                isMaskSet = True

            Case "Y" ' Y Valid date,  only implied Decimal point display as is,provides / between fields
                SetFormatMaskY()
                isMaskSet = True

            Case "W" ' W Valid date,Provides / for 6 digit (may be truncated years with overflow), suppress leading zeros;
                SetFormatMaskW()
                isMaskSet = True

            Case "Z"
                _formatMask = String.Format("{0} ;{0} ", New String("#"c, _length))
                isMaskSet = True

            ' Each group of four codes shares a base layout and differs only in how
            ' SetFormatMaskNegative shows negatives.
            Case "1", "J", "N", "A"
                ret = SetFormatMask1()

            Case "2", "K", "O", "B"
                ret = SetFormatMask2()

            Case "3", "L", "P", "C"
                ret = SetFormatMask3()

            ' Nothing also matches here, as does the blank code when an edit word exists.
            Case "4", "M", "Q", "D", " ", Nothing
                ret = SetFormatMask4()

            Case Else
                _formatMask = ""
                isMaskSet = True
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Only non-SEQUEL databases get a slash mask, and only for 6 or 8 digit values; other lengths,
    ''' and SEQUEL views, leave the mask empty. Example: length 8 gives "##/##/####".
    ''' </summary>
    Private Sub SetFormatMaskY()
        If _parentView.DataBase <> SequelDatabase Then
            If _length = 6 Then
                _formatMask = "##/##/##"
            ElseIf _length = 8 Then
                _formatMask = "##/##/####"
            Else
                _formatMask = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slash masks by digit count on non-SEQUEL databases; a length of 7 also switches the type to
    ''' Date, and other lengths get "General". Example: length 8 gives "####/##/##".
    ''' </summary>
    Private Sub SetFormatMaskW()
        If _parentView.DataBase <> SequelDatabase Then
            If _length = 5 Then
                _formatMask = "##/###"
            ElseIf _length = 6 Then
                _formatMask = "####/##"
            ElseIf _length = 7 Then
                _dataType = GetType(Date)
                _formatMask = "####/###"
            ElseIf _length = 8 Then
                _formatMask = "####/##/##"
            Else
                _formatMask = "General"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Comma grouped: precision 2 gives "#,###.00", and no precision gives "#,##0" so a zero value
    ''' still shows a digit.
    ''' </summary>
    Private Function SetFormatMask1() As String
        If _precision > 0 Then
            Return String.Format("#,###.{0}", New String("0"c, _precision))
        Else
            Return "#,##0"
        End If
    End Function

    ''' <summary>
    ''' Comma grouped with no forced integer digit: precision 0 gives "#,###", which formats zero as
    ''' an empty string; precision 2 gives "#,###.00".
    ''' </summary>
    Private Function SetFormatMask2() As String
        Dim sRet As String = "#,###"
        If _precision > 0 Then
            sRet = String.Format("{0}.{1}", sRet, New String("0"c, _precision))
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Ungrouped, with one placeholder per integer digit: length 7 precision 2 gives "#####.00";
    ''' length 5 precision 0 gives "####0", forcing a final zero.
    ''' </summary>
    Private Function SetFormatMask3() As String
        If _precision > 0 Then
            Return String.Format("{0}.{1}", New String("#"c, _length - _precision), New String("0"c, _precision))
        Else
            Return String.Format("{0}0", New String("#"c, _length - (_precision + 1)))
        End If
    End Function

    ''' <summary>
    ''' Like SetFormatMask3 but without a forced digit: length 5 precision 0 gives "#####"; length 7
    ''' precision 2 gives "#####.00".
    ''' </summary>
    Private Function SetFormatMask4() As String
        Dim sRet As String = New String("#"c, _length - _precision)
        If _precision > 0 Then
            sRet = String.Format("{0}.{1}", sRet, New String("0"c, _precision))
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Also stores the symbol in CurrencySymbol; a symbol that is blank after trimming adds
    ''' nothing. Example: "$" with "#,##0" gives "$#,##0".
    ''' </summary>
    Private Function SetFormatMaskCurrency(ByVal format As String) As String
        CurrencySymbol = _SEQUELColumn.ColumnEditCurSym
        If CurrencySymbol.Trim.Length > 0 Then
            format = String.Format("{0}{1}", CurrencySymbol, format)
        End If
        Return format
    End Function

    ''' <summary>
    ''' Builds a two-section mask whose second section applies to negative values, which .NET then
    ''' prints without a minus unless the section adds one. Examples with "#,##0": code "1" gives
    ''' "#,##0 ;#,##0 ", "A" gives "#,##0  ;#,##0\C\R" with an escaped CR suffix, "J" gives "#,##0
    ''' ;#,##0-", and "N" keeps "#,##0" with the default leading minus. Other codes leave
    ''' _formatMask untouched.
    ''' </summary>
    Private Sub SetFormatMaskNegative(ByVal format As String, ByVal columnEditCode As String)
        Select Case columnEditCode
            Case "1", "2", "3", "4"
                _formatMask = String.Format("{0} ;{0} ", format)

            Case "A", "B", "C", "D"
                _formatMask = String.Format("{0}  ;{0}\C\R", format)

            Case "J", "K", "L", "M", " ", Nothing
                _formatMask = String.Format("{0} ;{0}-", format)

            Case "N", "O", "P", "Q"
                _formatMask = format
        End Select
    End Sub

    ''' <summary>
    ''' Turns an edit word into a mask: blanks become digit placeholders, outer whitespace is
    ''' trimmed, "&amp;" becomes a literal space, and one leading and one trailing quote are
    ''' stripped. Example: "'   .  '" becomes "'###.##'" and then "###.##". Returns True only when
    ''' an edit word exists, so an empty one falls back to the edit code rules.
    ''' </summary>
    Private Function SetNonDateFormatMaskOther() As Boolean
        Dim ret As Boolean

        If Not String.IsNullOrEmpty(_editWord) Then
            ' "&" is converted after Trim, so the spaces it produces survive at the edges.
            Dim sMask As String = _editWord.Replace(" ", "#").Trim.Replace("&", " ")

            If sMask.StartsWith("'") OrElse sMask.StartsWith("""") Then
                If sMask.Length >= 2 Then
                    sMask = sMask.Substring(1)
                Else
                    sMask = ""
                End If
            End If

            If sMask.EndsWith("'") OrElse sMask.EndsWith("""") Then
                If sMask.Length >= 2 Then
                    sMask = sMask.Substring(0, sMask.Length - 1)
                End If
            End If
            _formatMask = sMask

            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Combines the job date format and separator with year, month and day tokens sized from the
    ''' locale's short date pattern. Example: job *MDY, separator *JOB, pattern "M/d/yyyy" gives
    ''' "m/d/yyyy".
    ''' </summary>
    Private Function CreateDateFormat() As String

        Dim sShortDateFormat As String = _parentView.SEQUELconnection.JobDateFmtA
        Dim iRet As Integer, sDay As String, sYear As String, sMonth As String
        Dim sSep As String = GetSeperator()

        Dim sShortDate As String = Space(80)
        ' The 80-character buffer is filled by GetLocaleInfo and then cut to the returned count.
        iRet = GetLocaleInfo(LOCALE_SSHORTDATE, sShortDate, 80)
        sShortDate = sShortDate.Substring(0, iRet)

        sYear = GetYear(sShortDate)
        sMonth = GetMonth(sShortDate)
        sDay = GetDay(sShortDate)
        Return GetDateMask(sShortDateFormat, sSep, sYear, sMonth, sDay)
    End Function

    ''' <summary>
    ''' Resolves the job separator keyword: *JOB gives "/", *BLANK a space, and *NONE no separator;
    ''' any other value is used as given.
    ''' </summary>
    Private Function GetSeperator() As String
        Dim sSep As String = _parentView.SEQUELconnection.JobDateSepA
        Select Case sSep
            Case STR_STAR_JOB
                sSep = STR_BACKSLASH

            Case STR_BLANK
                sSep = " "

            Case STR_NONE
                sSep = ""
        End Select
        Return sSep

    End Function

    ''' <summary>
    ''' Four-digit year if the pattern contains "yyyy" in any case, otherwise two-digit.
    ''' </summary>
    Private Function GetYear(ByVal sShortDate As String) As String
        Dim ret As String
        If sShortDate.IndexOf(STR_YYYY, StringComparison.OrdinalIgnoreCase) > -1 Then
            ret = STR_YYYY.ToLower
        Else
            ret = STR_Yy
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The culture comparison is case-sensitive, so only uppercase M's count; a run of two or more
    ''' gives "mm", otherwise "m".
    ''' </summary>
    Private Function GetMonth(ByVal sShortDate As String) As String
        Dim ret As String
        If sShortDate.IndexOf(STR_MMMM, StringComparison.CurrentCulture) > -1 OrElse _
            sShortDate.IndexOf(STR_MMM, StringComparison.CurrentCulture) > -1 OrElse _
              sShortDate.IndexOf(STR_MM, StringComparison.CurrentCulture) > -1 Then
            ret = STR_MM.ToLower
        Else
            ret = STR_M
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Case-insensitive: two or more d's give "dd", otherwise "d".
    ''' </summary>
    Private Function GetDay(ByVal sShortDate As String) As String
        Dim ret As String
        If sShortDate.IndexOf(STR_DDDD, StringComparison.OrdinalIgnoreCase) > -1 OrElse _
            sShortDate.IndexOf(STR_DDD, StringComparison.OrdinalIgnoreCase) > -1 OrElse _
              sShortDate.IndexOf(STR_DD, StringComparison.OrdinalIgnoreCase) > -1 Then
            ret = STR_DD.ToLower
        Else
            ret = STR_D
        End If
        Return ret
    End Function

    Private Function GetDateMask(ByVal sFormat As String, ByVal sSep As String, ByVal sYear As String, ByVal sMonth As String, ByVal sDay As String) As String
        Dim sRet As String

        Select Case sFormat
            Case STR_MDY
                sRet = String.Format("{0}{1}{2}{1}{3}", sMonth, sSep, sDay, sYear)

            Case STR_YMD
                sRet = String.Format("{0}{1}{2}{1}{3}", sYear, sSep, sMonth, sDay)
                ' 2008-02-28 or 08-02-28 or 990228

            Case STR_DMY
                sRet = String.Format("{0}{1}{2}{1}{3}", sDay, sSep, sMonth, sYear)

                'Year():            0001-9999		                            YYYY, YY, Y
                'Month():	        *YEAR,*YRMO,*YRMOD or one to four Ms        MMMM, MMM, MM, M
                'Day():	            *YEAR,*YRMO,*YRMOD or one to four Ds        DDDD, DDD, DD, D
                'MM/dd/yyyy	        YYYY=*YEAR and MMM,*YRMO=*YRMO	USA
                'dd.MM.yyyy	        YYYY=*YEAR and D,*YRMO=*YRMOD	EUR
                'dd/MM/yyyy	        YYYY=*YEAR and D,*YRMO=*YRMOD	
                'yyyy-MM-dd	        YYYY=*YEAR and D,*YRMO=*YRMOD	ISO
                'yy-MM-dd	        YY, YYYY=*YRMO and D,*YRMO=*YRMOD	JIS, YMD
                'yy.MM.dd	        YY, YYYY=*YRMO and D,*YRMO=*YRMOD	JIS, YMD

            Case STR_USA
                sRet = STR_Mmddyyyy ' USA mm/dd/yyyy
            Case STR_ISO, STR_JIS
                sRet = STR_Yyyymmdd ' ISO yyyy-mm-dd
            Case STR_EUR
                sRet = STR_Ddmmyyyy ' EUR dd.mm.yyyy

            Case STR_JL1
                sRet = String.Format("{0}{1}{2}", STR_YYYY.ToLower, sSep, STR_Y)
            Case STR_JUL
                sRet = String.Format("{0}{1}{2}", sYear, sSep, STR_Y)

            Case Else
                sRet = ""

        End Select

        Return sRet
    End Function

#End Region

#Region " Set Special Format Functions"

    ''' <summary>
    ''' Each check ORs its bits into the existing flags and none clears any, so a column can carry
    ''' several and their order does not change the result.
    ''' </summary>
    Private Sub SetSpecialFormat()
        SetSpecialFlagPercentTotal()
        SetSpecialFlagPercentDimension()

        SetSpecialFlagPercentColumn()
        SetSpecialFlagPercentMark()

        SetSpecialFlagRankTotal()
        SetSpecialFlagRankDimension()

        SetSpecialFlagRankColumn()

        SetSpecialFlagTotalColumn()
    End Sub

    ''' <summary>
    ''' Only the second and third headings are checked here; the trailing space keeps "PctStl " and
    ''' "PctHrz " headings from matching.
    ''' </summary>
    Private Sub SetSpecialFlagPercentTotal()
        If _SEQUELColumn.ColumnHeading2.StartsWith("Pct ") OrElse _SEQUELColumn.ColumnHeading3.StartsWith("Pct ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.Percent Or SpecialFormatFlags.PercentTotal
        End If
    End Sub

    Private Sub SetSpecialFlagPercentDimension()
        If _SEQUELColumn.ColumnHeading1.StartsWith("PctStl ") OrElse _
        _SEQUELColumn.ColumnHeading2.StartsWith("PctStl ") OrElse _
        _SEQUELColumn.ColumnHeading3.StartsWith("PctStl ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.Percent Or SpecialFormatFlags.PercentDimension
        End If
    End Sub

    ''' <summary>
    ''' The trailing space likewise keeps "RankStl " and "RankHrz " headings from matching.
    ''' </summary>
    Private Sub SetSpecialFlagRankTotal()
        If _SEQUELColumn.ColumnHeading1.StartsWith("Rank ") OrElse _
         _SEQUELColumn.ColumnHeading2.StartsWith("Rank ") OrElse _
         _SEQUELColumn.ColumnHeading3.StartsWith("Rank ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.RankTotal
            CheckForAscendingRank()
        End If
    End Sub

    Private Sub SetSpecialFlagRankDimension()
        If _SEQUELColumn.ColumnHeading1.StartsWith("RankStl ") OrElse _
         _SEQUELColumn.ColumnHeading2.StartsWith("RankStl ") OrElse _
         _SEQUELColumn.ColumnHeading3.StartsWith("RankStl ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.RankDimension
        End If
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match of a whole heading, not a prefix.
    ''' </summary>
    Private Sub SetSpecialFlagTotalColumn()
        If _SEQUELColumn.ColumnHeading1.Equals("Total") OrElse _
               _SEQUELColumn.ColumnHeading2.Equals("Total") OrElse _
               _SEQUELColumn.ColumnHeading3.Equals("Total") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.TotalColumn
        End If
    End Sub

    Private Sub SetSpecialFlagPercentColumn()
        If _SEQUELColumn.ColumnHeading1.StartsWith("PctHrz ") OrElse _
         _SEQUELColumn.ColumnHeading2.StartsWith("PctHrz ") OrElse _
         _SEQUELColumn.ColumnHeading3.StartsWith("PctHrz ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.PercentColumn Or SpecialFormatFlags.Percent
        End If
    End Sub

    ''' <summary>
    ''' Any "%" in the edit word sets the general Percent bit without any percent subtype.
    ''' </summary>
    Private Sub SetSpecialFlagPercentMark()
        If Not String.IsNullOrEmpty(_editWord) Then
            ' SetDataType reads the edit word for every database before this runs.
            If _editWord.IndexOf("%") > -1 Then
                SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.Percent
            End If
        End If
    End Sub

    Private Sub SetSpecialFlagRankColumn()
        If _SEQUELColumn.ColumnHeading1.StartsWith("RankHrz ") OrElse _
        _SEQUELColumn.ColumnHeading2.StartsWith("RankHrz ") OrElse _
         _SEQUELColumn.ColumnHeading3.StartsWith("RankHrz ") Then
            SpecialFormatFlag = SpecialFormatFlag Or SpecialFormatFlags.RankColumn
        End If
    End Sub

    Private Sub CheckForAscendingRank()
    End Sub

#End Region

End Class
