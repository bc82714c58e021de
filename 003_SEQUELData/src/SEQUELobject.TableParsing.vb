' Reads a table's stored definition over SQConnection and fills the object's dimension,
' calculated-column, category, field and script-statement collections. Each parser builds a
' request key from the table name padded to 10 characters, a record tag and usually a two-digit
' sequence. It keeps asking for replies until one is empty or has zero bytes, and cuts fields from
' fixed character positions. The ADO variants receive text, while the binary variants read raw
' bytes, decode binary numbers first and then convert the buffer from EBCDIC. Category parsing
' first reads a CATKEY name map that decides each category's storage key, and UIText turns
' single-letter flags into display words.
Imports Sequel
Imports VB = Microsoft.VisualBasic
Imports VBX = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Builds one TableDimension per reply requested as TBLD01, TBLD02 and so on, and stops at the
    ''' first empty reply. Right("0" &amp; wki, 2) keeps the sequence at two digits, so 1 gives "01"
    ''' and 100 would give "00".
    ''' </summary>
    Private Sub ParseTblDimADO()

        Dim wki As Short
        Dim wks As Short
        Dim strErrMsg As String
        Dim wkstring As String
        Dim wkstringf As String

        Dim IDimension As TableDimension

        Do
            wki = wki + 1
            ' The key is the table name padded or cut to 10 characters, then the tag, then the
            ' sequence; for table SALES and wki 3 it is "SALES     TBLD03".
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLD" & Right("0" & wki, 2)
            Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)
            If lenb(wkstring) <= 0 Then Exit Do
            IDimension = New TableDimension
            With IDimension
                ' These positions are relative to the 130-character slice that starts at reply
                ' position 5, so slice position 21 is reply position 25. Break, BreakText and the
                ' interval fields use reply positions directly.
                wkstringf = VB.Mid(wkstring, 5, 130)
                .fieldName = Trim(Mid(wkstringf, 1, 10))
                .FieldLen = Trim(Mid(wkstringf, 21, 6))
                .EditCode = Mid(wkstringf, 27, 1)
                .EditSymbol = Mid(wkstringf, 28, 1)
                .EditWord = RTrim(Mid(wkstringf, 99, 32))
                .Heading1 = RTrim(Mid(wkstringf, 39, 20))
                .Heading2 = RTrim(Mid(wkstringf, 59, 20))
                .Heading3 = RTrim(Mid(wkstringf, 79, 20))
                .Break = UIText(Mid(wkstring, 136, 1))
                .BreakText = Trim(Mid(wkstring, 149, 30))
                If IsNumeric(Mid(wkstring, 180, 5)) Then
                    .NumberIntervals = CShort(Mid(wkstring, 180, 5))
                    ' A parsed value of 16448 is stored as zero, as is any non-numeric text.
                    If .NumberIntervals = 16448 Then .NumberIntervals = 0
                Else
                    .NumberIntervals = 0
                End If

                If IsNumeric(Mid(wkstring, 185, 11)) Then
                    .IntervalSize = CInt(Mid(wkstring, 185, 11))
                Else
                    .IntervalSize = 0
                End If

                If IsNumeric(Mid(wkstring, 196, 11)) Then
                    .IntervalBase = CInt(Mid(wkstring, 196, 11))
                    If .IntervalBase = 16448 Then .IntervalBase = 0
                Else
                    .IntervalBase = 0
                End If
                ' Stored as the raw one-character flag, whereas the category parsers translate the
                ' same flag into words.
                .GenerateOutsideRange = Mid(wkstring, 179, 1)
            End With
            ' Compare/assign pairs follow as 256-character blocks from position 257. The first 128
            ' characters are the comparison and the last 128 the assignment, both trimmed.
            wks = 257
            Do While wks < Len(wkstring)
                wkstringf = Mid(wkstring, wks, 256)
                With IDimension.CompareAssigns
                    Call .Add(Trim(Microsoft.VisualBasic.Left(wkstringf, 128)), Trim(Microsoft.VisualBasic.Right(wkstringf, 128)))
                End With
                wks = wks + 256
                ' The first reply holds six blocks (positions 257 to 1792). On reaching 1793,
                ' another reply is requested with the same key and scanning restarts at position
                ' 1, so each continuation reply yields up to seven blocks. An empty continuation
                ' ends only the block loop, and the dimension is still added.
                If wks >= 1793 Then
                    Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)
                    If lenb(wkstring) = 0 Then Exit Do
                    wks = 1
                End If
            Loop
            ' Each dimension is keyed by its trimmed field name.
            Me.TableDimensions.Add(IDimension, IDimension.fieldName)
        Loop
        IDimension = Nothing
    End Sub

    ''' <summary>
    ''' Same sequence loop as ParseTblDimADO, using the tag TBLL, and produces one TableColumn per
    ''' reply until an empty reply.
    ''' </summary>
    Private Sub ParseTblCol()

        Dim wki As Short
        Dim wkstringf As String
        Dim strErrMsg As String
        Dim wkstring As String

        Dim ITableColumn As TableColumn

        Do
            wki = wki + 1
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLL" & Right("0" & wki, 2)
            Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)
            If lenb(wkstring) <= 0 Then Exit Do
            ITableColumn = New TableColumn
            With ITableColumn
                ' The slice starts at reply position 5; FunctionStatement takes up to 256
                ' characters from slice position 126.
                wkstringf = VB.Mid(wkstring, 5, 386)
                .ColName = Trim(Mid(wkstringf, 1, 10))
                .FieldLen = Trim(Mid(wkstringf, 21, 6))
                .EditCode = Mid(wkstringf, 27, 1)
                .EditSymbol = Trim(Mid(wkstringf, 28, 1))
                .EditWord = Trim(Mid(wkstringf, 99, 32))
                .Heading1 = Trim(Mid(wkstringf, 39, 20))
                .Heading2 = Trim(Mid(wkstringf, 59, 20))
                .Heading3 = Trim(Mid(wkstringf, 79, 20))
                .FunctionStatement = Trim(Mid(wkstringf, 126, 256))
            End With
            With Me.TableColumns
                Call .Add(ITableColumn, ITableColumn.ColName)
            End With
        Loop

        ITableColumn = Nothing

    End Sub

    ''' <summary>
    ''' Binary variant of ParseTblCatADO. It reads the CATKEY name map, then reads category records
    ''' as raw bytes and decodes their binary numbers before the buffer is turned into text.
    ''' </summary>
    Private Sub ParseTblCat()

        Dim strTmpKey As String

        Dim intI As Short
        Dim intJ As Short
        Dim strErrMsg As String
        Dim wkstring As String
        Dim wkstringf As String
        Dim CatKeyV() As String, CatKeyK() As String

        Dim Ikeydesc As String
        Dim Iordercode As String
        Dim Ikeytime As String
        Dim Iordersize As String
        Dim Icolposit As String

        Dim ITableCategory As TableCategory
        Dim ABinary(SQConnection.DQDataLength) As Byte

        ' CATKEY holds 30-character entries, each a 10-character category name followed by its
        ' 20-character key value.
        strErrMsg = Left(mvarTableName & Space(10), 10) & "CATKEY"
        wkstring = SQConnection.DQDataReadStringAPI(strErrMsg, False)

        ' The arrays get one slot more than the rounded entry count. After the fill loop, intI
        ' equals the number of entries read; for example, 90 characters give entries 0 to 2 and
        ' intI 3.
        intI = CShort(Len(wkstring) / 30)
        ReDim CatKeyK(intI)
        ReDim CatKeyV(intI)
        intI = 0
        For intJ = 1 To Len(wkstring) Step 30
            CatKeyK(intI) = RTrim(Mid(wkstring, intJ, 10))
            CatKeyV(intI) = RTrim(Mid(wkstring, intJ + 10, 20))
            intI = intI + 1
        Next

        Dim DBIBytes As Integer

        Do
            ' The sequence starts at the CATKEY entry count and drops by one per category. With
            ' three entries the requests are TBLC03, then TBLC02, and so on, until a read returns
            ' no bytes.
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLC" & Right("0" & intI, 2)


            DBIBytes = SQConnection.DQDataReadBinAPI(strErrMsg, ABinary, False)
            If DBIBytes <= 0 Then Exit Do
            ITableCategory = New TableCategory
            With ITableCategory
                ' ABinary is zero-based, so byte 787 is text position 788. Each number is read
                ' with toASCII6 or toASCII11, and then CopyMemoryString is called on the same
                ' bytes with '@' filler before ConvertEBCDICarray runs over the buffer. A
                ' MaxValues of zero becomes 50.
                .MaxValues = toASCII6(ABinary(787))
                CopyMemoryString(ABinary, 787, "@@", 2)
                If .MaxValues = 0 Then .MaxValues = 50
                .IntervalSize = toASCII11(ABinary(789))
                CopyMemoryString(ABinary, 789, "@@@@", 4)
                ' IntervalBase (bytes 793 to 796) is decoded only when an interval size is set;
                ' otherwise MinValues is decoded from bytes 795 to 796. The two ranges overlap, so
                ' only one of them is read.
                If .IntervalSize > 0 Then
                    .IntervalBase = toASCII11(ABinary(793))
                    CopyMemoryString(ABinary, 793, "@@@@", 4)
                Else
                    .MinValues = toASCII6(ABinary(795))
                    CopyMemoryString(ABinary, 795, "@@", 2)
                End If


                wkstring = SQConnection.ConvertEBCDICarray(ABinary, 0, DBIBytes)

                .CatName = Trim(Mid(wkstring, 5, 10))
                wkstringf = Mid(wkstring, 135, 654)
                .Comparison = Trim(Mid(wkstringf, 4, 128))
                .Prefix = Trim(Mid(wkstringf, 133, 128))
                .Suffix = Trim(Mid(wkstringf, 265, 128))
                .Description = Trim(Mid(wkstringf, 395, 128))
                .IntervalAssignment = Trim(Mid(wkstringf, 525, 128))
                .OrderFields = Mid(wkstringf, 653, 1)
                ' Y, N, L and G map to Yes, No, LT and GT; any other character, including blank,
                ' gives Yes.
                Select Case Mid(wkstring, 798, 1)
                    Case "Y" : .GenerateOutsideRange = "Yes"
                    Case "N" : .GenerateOutsideRange = "No"
                    Case "L" : .GenerateOutsideRange = "LT"
                    Case "G" : .GenerateOutsideRange = "GT"
                    Case Else : .GenerateOutsideRange = "Yes"
                End Select
                ' Column entries start at text position 802 in 37-character strides, of which 35
                ' characters are read. The name is in the first 10, and the one-letter flags at
                ' 21, 32, 33, 34 and 35 go through UIText; only the flag at 33 uses ordering mode.
                intJ = 802
                Do
                    Do While intJ < Len(wkstring)
                        wkstringf = Mid(wkstring, intJ, 35)
                        Ikeydesc = UIText(Mid(wkstringf, 21, 1))
                        Iordercode = UIText(Mid(wkstringf, 32, 1))
                        Ikeytime = UIText(Mid(wkstringf, 33, 1), True)
                        Iordersize = UIText(Mid(wkstringf, 34, 1))
                        Icolposit = UIText(Mid(wkstringf, 35, 1))
                        With .Columns
                            .Add(Trim(Microsoft.VisualBasic.Left(wkstringf, 10)), Ikeydesc, Iordercode, Ikeytime, Iordersize, Icolposit)
                        End With
                        intJ = intJ + 37
                        ' Once the position reaches the connection's record length, a text reply
                        ' with the same key continues the entries from position 1; an empty reply
                        ' leaves the inner loop.
                        If intJ >= SQConnection.DQDataLength Then
                            'must read additional record
                            wkstring = SQConnection.DQDataReadStringAPI(strErrMsg, False)
                            If wkstring = "" Then Exit Do
                            intJ = 1

                        End If
                    Loop

                    ' After the inner loop, another binary read is made with the same key. Its
                    ' entries are scanned from position 3, and a zero-byte result ends the
                    ' category.
                    DBIBytes = SQConnection.DQDataReadBinAPI(strErrMsg, ABinary, False)
                    wkstring = SQConnection.ConvertEBCDICarray(ABinary, 0, DBIBytes)

                    intJ = 3
                Loop Until DBIBytes = 0

            End With

            ' The category name is looked up in CATKEY entries 0 to intI. On a match the
            ' 20-character value becomes the key; otherwise the name itself is used. Because intI
            ' falls with each category, later categories search fewer entries, and once intI is
            ' negative no search runs.
            strTmpKey = ITableCategory.CatName

            For intJ = 0 To intI
                If CatKeyK(intJ) = strTmpKey Then
                    strTmpKey = CatKeyV(intJ)
                    Exit For
                End If
            Next

            ITableCategory.CatKey = strTmpKey
            Me.TableCategories.Add(ITableCategory, strTmpKey)
            intI = intI - 1
        Loop

        ITableCategory = Nothing

    End Sub

    ''' <summary>
    ''' Text variant of ParseTblCat, with the same CATKEY map, descending TBLC sequence, field
    ''' layout and key lookup. Here numbers arrive as digits, and column entries continue through
    ''' text replies only.
    ''' </summary>
    Private Sub ParseTblCatADO()
        Dim sngLastPos As Short
        Dim intI As Short
        Dim intJ As Short
        Dim strErrMsg As String
        Dim wkstring As String
        Dim wkstringf As String
        Dim CatKeyV() As String, CatKeyK() As String

        Dim Ikeydesc As String
        Dim Iordercode As String
        Dim Ikeytime As String
        Dim Iordersize As String
        Dim Icolposit As String

        Dim ITableCategory As TableCategory

        Dim strTmpKey As String

        strErrMsg = Left(mvarTableName & Space(10), 10) & "CATKEY"
        Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)

        sngLastPos = Len(wkstring)
        intI = CShort(sngLastPos / 30)
        ReDim CatKeyK(intI)
        ReDim CatKeyV(intI)
        intI = 0
        For intJ = 1 To sngLastPos Step 30
            CatKeyK(intI) = RTrim(Mid(wkstring, intJ, 10))
            CatKeyV(intI) = RTrim(Mid(wkstring, intJ + 10, 20))
            intI = intI + 1
        Next

        Do
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLC" & Right("0" & intI, 2)
            Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)
            If lenb(wkstring) <= 0 Then Exit Do
            ITableCategory = New TableCategory
            With ITableCategory

                .CatName = Trim(Mid(wkstring, 5, 10))
                wkstringf = Mid(wkstring, 135, 654)
                .Comparison = Trim(Mid(wkstringf, 4, 128))
                .Prefix = Trim(Mid(wkstringf, 133, 128))
                .Suffix = Trim(Mid(wkstringf, 265, 128))
                .Description = Trim(Mid(wkstringf, 395, 128))
                .IntervalAssignment = Trim(Mid(wkstringf, 525, 128))
                .OrderFields = Mid(wkstringf, 653, 1)
                ' MaxValues, IntervalSize, IntervalBase and MinValues are digit fields at reply
                ' positions 20, 25, 36 and 47. CInt raises an error on non-numeric text, unlike
                ' the checked parsing in ParseTblDimADO.
                .MaxValues = CInt(Mid(wkstring, 20, 5))
                If .MaxValues = 0 Then .MaxValues = 50
                .IntervalSize = CInt(Mid(wkstring, 25, 11))
                If .IntervalSize > 0 Then
                    .IntervalBase = CInt(Mid(wkstring, 36, 11))
                Else
                    .MinValues = CInt(Mid(wkstring, 47, 5))
                End If
                Select Case Mid(wkstring, 798, 1)
                    Case "Y" : .GenerateOutsideRange = "Yes"
                    Case "N" : .GenerateOutsideRange = "No"
                    Case "L" : .GenerateOutsideRange = "LT"
                    Case "G" : .GenerateOutsideRange = "GT"
                    Case Else : .GenerateOutsideRange = "Yes"
                End Select

                intJ = 802
                Do While intJ < Len(wkstring)
                    wkstringf = Mid(wkstring, intJ, 35)
                    Ikeydesc = UIText(Mid(wkstringf, 21, 1))
                    Iordercode = UIText(Mid(wkstringf, 32, 1))
                    Ikeytime = UIText(Mid(wkstringf, 33, 1), True)
                    Iordersize = UIText(Mid(wkstringf, 34, 1))
                    Icolposit = UIText(Mid(wkstringf, 35, 1))
                    With .Columns
                        .Add(Trim(Microsoft.VisualBasic.Left(wkstringf, 10)), Ikeydesc, Iordercode, Ikeytime, Iordersize, Icolposit)
                    End With
                    intJ = intJ + 37
                    ' A continuation reply with the same key resumes at position 1, and an empty
                    ' reply ends the category's entries.
                    If intJ >= SQConnection.DQDataLength Then
                        'must read additional record
                        Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)
                        If lenb(wkstring) = 0 Then Exit Do
                        intJ = 1

                    End If
                Loop

            End With

            strTmpKey = ITableCategory.CatName

            For intJ = 0 To intI
                If CatKeyK(intJ) = strTmpKey Then
                    strTmpKey = CatKeyV(intJ)
                    Exit For
                End If
            Next

            ITableCategory.CatKey = strTmpKey
            Me.TableCategories.Add(ITableCategory, strTmpKey)
            intI = intI - 1
        Loop

        ITableCategory = Nothing

    End Sub

    ''' <summary>
    ''' Loads field definitions as binary records, requested from TBLF01 upwards, into the
    ''' SEQUELcolumns collection.
    ''' </summary>
    Private Sub ParseTblFld()

        Dim strErrMsg As String
        Dim wkstring As String
        Dim intI As Short
        Dim intk As Short

        Dim ISEQUELcolumn As SEQUELcolumn
        Dim ABinary(SQConnection.DQDataLength) As Byte

        Dim dbibytes As Integer

        ' The field is cleared before the SEQUELcolumns property is read. If that property then
        ' reports any columns, parsing is skipped.
        mvarSEQUELcolumns = Nothing
        If Me.SEQUELcolumns.count(True) > 0 Then
            Exit Sub
        End If

        Do
            intI = intI + 1
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLF" & Right("0" & intI, 2)

            dbibytes = SQConnection.DQDataReadBinAPI(strErrMsg, ABinary, False)

            If dbibytes <= 0 Then Exit Do
            ' A new collection is created only once a first record has arrived, so if there are no
            ' records, none is created here.
            If intI = 1 Then
                mvarSEQUELcolumns = New SEQUELcolumns
            End If
            ' The column type is the two-byte binary value at zero-based byte 134 plus one, read
            ' before those bytes are covered and the buffer converted; for example, a stored 2
            ' gives type 3.
            intk = toASCII6(ABinary(134)) + 1
            CopyMemoryString(ABinary, 134, "@@", 2)

            wkstring = SQConnection.ConvertEBCDICarray(ABinary, 0, dbibytes)

            With Me.SEQUELcolumns
                ' Each column is added under its trimmed name from text position 6, and
                ' ColumnSubtotal is True only when position 31 holds Y.
                ISEQUELcolumn = .Add(Trim(Mid(wkstring, 6, 10)))
                With ISEQUELcolumn
                    .ColumnLength = Trim(Mid(wkstring, 26, 5))
                    .ColumnSubtotal = (Mid(wkstring, 31, 1) = "Y")
                    .ColumnEditCode = Mid(wkstring, 32, 1)
                    .ColumnEditCurSym = Mid(wkstring, 33, 1)
                    .ColumnEditWord = Trim(Mid(wkstring, 104, 32))
                    .ColumnHeading1 = Trim(Mid(wkstring, 44, 20))
                    .ColumnHeading2 = Trim(Mid(wkstring, 64, 20))
                    .ColumnHeading3 = Trim(Mid(wkstring, 84, 20))
                    .ColumnType = intk
                End With
            End With
        Loop

        ISEQUELcolumn = Nothing

    End Sub

    Private Sub ParseTblFldADO()

        Dim strErrMsg As String
        Dim wkstring As String
        Dim wkstringf As String

        Dim intI As Short
        Dim ISEQUELcolumn As SEQUELcolumn

        ' A new collection is assigned before the count check, so the early exit depends on what
        ' the SEQUELcolumns property reports for it.
        mvarSEQUELcolumns = New SEQUELcolumns
        If Me.SEQUELcolumns.count(True) > 0 Then
            Exit Sub
        End If

        Do
            intI = intI + 1
            strErrMsg = Left(mvarTableName & Space(10), 10) & "TBLF" & Right("0" & intI, 2)
            Call SQConnection.DQSndRcv("R", strErrMsg, wkstring, False)

            If lenb(wkstring) <= 0 Then Exit Do
            If intI = 1 Then
                mvarSEQUELcolumns = New SEQUELcolumns
            End If

            ' The slice starts at reply position 5, but ColumnType reads reply positions 137 to
            ' 141 and adds one; CInt raises an error if those are not digits.
            wkstringf = Mid(wkstring, 5, 130)

            With Me.SEQUELcolumns
                ISEQUELcolumn = .Add(Trim(Mid(wkstringf, 1, 10)))
                With ISEQUELcolumn
                    .ColumnLength = Trim(Mid(wkstringf, 21, 5))
                    .ColumnSubtotal = Mid(wkstringf, 26, 1) = "Y"
                    .ColumnEditCode = Mid(wkstringf, 27, 1)
                    .ColumnEditCurSym = Mid(wkstringf, 28, 1)
                    .ColumnEditWord = Trim(Mid(wkstringf, 99, 32))
                    .ColumnHeading1 = Trim(Mid(wkstringf, 39, 20))
                    .ColumnHeading2 = Trim(Mid(wkstringf, 59, 20))
                    .ColumnHeading3 = Trim(Mid(wkstringf, 79, 20))
                    .ColumnType = CInt(Mid(wkstring, 137, 5)) + 1
                End With
            End With
        Loop

        ISEQUELcolumn = Nothing

    End Sub

    ''' <summary>
    ''' Loads the statements of mvarScriptName. A host program is called with the script name and
    ''' library, and then statement replies are read one at a time and joined.
    ''' </summary>
    Private Sub LoadScriptStmts()

        Dim strFunction As String
        Dim Stmtno As Integer
        Dim StmtFlag As ScriptStatement.StmtTypeEnum

        Dim StmtDataF As String
        Dim strErrMsg As String

        Dim LineNo As Integer
        Dim StmtData As String
        Dim ScriptName As New VBX.FixedLengthString(10)
        Dim ScriptLib As New VBX.FixedLengthString(10)

        ' The collection is reset first, so an empty script name leaves it empty rather than
        ' holding a previous script's statements.
        mvarScriptStatements = New ScriptStatements

        If mvarScriptName = "" Then Exit Sub
        ' FixedLengthString pads with spaces or truncates to 10 characters, so the parameter is
        ' "SCRIPTSTM ", then a 10-character name, then a 10-character library.
        ScriptName.Value = mvarScriptName
        ScriptLib.Value = mvarScriptLibrary
        strErrMsg = "SCRIPTSTM " & ScriptName.Value & ScriptLib.Value
        SQConnection.PgmParm = strErrMsg
        Call SQConnection.CallPgm("Missing")
        strErrMsg = SQConnection.PgmReturn

        ' Replies are requested under the padded name plus "STMT" and two spaces, giving a
        ' 16-character key.
        strFunction = ScriptName.Value & "STMT  "
        Call SQConnection.DQSndRcv("R", strFunction, StmtData, False)

        Do While lenb(StmtData) > 0
            ' A reply that starts with 10 digits opens a statement. Digits 1 to 5 are the
            ' statement number and 6 to 10 the line number. Character 11 gives the type: * for
            ' comment, C for host command, anything else for empty line. The text starts at 12.
            ' Any other reply is appended to the open text.
            If StmtData.Length >= 10 AndAlso IsNumeric(StmtData.Substring(0, 10)) Then
                Select Case Mid(StmtData, 11, 1)
                    Case "*" : StmtFlag = ScriptStatement.StmtTypeEnum.Comment
                    Case "C" : StmtFlag = ScriptStatement.StmtTypeEnum.Hostcommand
                    Case Else : StmtFlag = ScriptStatement.StmtTypeEnum.EmptyLine
                End Select
                Stmtno = CType(Mid(StmtData, 1, 5), Short)
                StmtDataF = Mid(StmtData, 12)
                LineNo = CType(Mid(StmtData, 6, 5), Short)
            Else
                StmtDataF = StmtDataF & StmtData
            End If

            Call SQConnection.DQSndRcv("R", strFunction, StmtData, False)

            If StmtData.Length = 0 OrElse (StmtData.Length >= 10 AndAlso IsNumeric(StmtData.Substring(0, 10))) Then

                With mvarScriptStatements
                    .Add(Stmtno,
                          StmtDataF,
                          StmtFlag,
                          LineNo)
                End With

            End If

        Loop

    End Sub
    ''' <summary>
    ''' Maps one-letter flags to display words: Y to Yes, N to No, H to Hrz, V to Vrt and B to Both.
    ''' With bOrder set, A gives Asc, while D or any other letter, including blank, gives Desc.
    ''' Without bOrder, A, D and unknown letters all give No.
    ''' </summary>
    Private Function UIText(ByVal sTmp As String, Optional ByVal bOrder As Boolean = False) As String

        Select Case sTmp
            Case "Y"
                UIText = "Yes"
            Case "N"
                UIText = "No"
            Case "H"
                UIText = "Hrz"
            Case "V"
                UIText = "Vrt"
            Case "B"
                UIText = "Both"
            Case "A"
                If bOrder Then
                    UIText = "Asc"
                Else
                    UIText = "No"
                End If
            Case "D"
                If bOrder Then
                    UIText = "Desc"
                Else
                    UIText = "No"
                End If
            Case Else
                If bOrder Then
                    UIText = "Desc"
                Else
                    UIText = "No"
                End If
        End Select

    End Function
    ''' <summary>
    ''' Puts the object into new-table mode: the table name becomes "*CREATE" and the object name is
    ''' cleared. The table library is taken from the object library, or set to "*LIBL" when that
    ''' library is empty.
    ''' </summary>
    Public Sub DesignNewTable()

        mvarTableName = "*CREATE"
        mvarObjectName = Nothing
        If lenb(mvarObjectLibrary) > 0 Then
            mvarTableLibrary = mvarObjectLibrary
        Else
            mvarTableLibrary = "*LIBL"
        End If

    End Sub

End Class
