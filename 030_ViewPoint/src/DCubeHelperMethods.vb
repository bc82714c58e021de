' Serves one DynamiCube pivot control, which Init stores and nearly every other method then reads.
' CreateDBF writes an empty dBase III table from the visible column definitions, and
' GetDCubeConnect builds an OLE DB connection string to the folder that holds it.
' MarriageDcubeWithSEQUEL and DCubeDataFormat copy column captions, types and number formats onto
' cube fields, and UpdateCubeWithCurrentView rebuilds the fields when the column set changes. The
' remaining methods drill, filter, hit-test and read headings, and many of them call
' GetVisibleDataFieldCount because more than one visible data field adds a heading level. Option
' Compare Binary makes = and StrComp case-sensitive here.
Option Compare Binary
Option Explicit On
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DynamiCubeLib
Imports SEQUEL.Data
Imports System.ComponentModel
Friend Class DCubeHelperMethods

    ' This class adheres to the Multiple-Instancing Strategy for Class reuse. This allows us to configure this class for each cube.
    ' Since our application only displays one cube at a time, we should only have one set of these objects at any given time.

    '++++++++ MODULE LEVEL
    Private m_cube As AxDynamiCubeLib.AxDCube

    ''' <summary>
    ''' GetHeadingInformation accepts only these two values and shows a message box for any other.
    ''' DrillAhead and DrillBack treat every value other than ColumnAxis as the row axis.
    ''' </summary>
    Public Enum AxisEnum
        ColumnAxis = 2
        RowAxis = 3
    End Enum
    ''' <summary>
    ''' Each value is the index of one property in the tab-separated string that
    ''' UpdateCubeWithCurrentView builds for a saved data field. The order of that concatenation
    ''' must match these numbers, or UpdateCubeWithDataField restores values into the wrong
    ''' properties.
    ''' </summary>
    Private Enum DFldAttr ' use with sDFN.
        Name = 0
        VarName = 1
        AggregateFunc = 2
        Calculated = 3
        Caption = 4
        DataType = 5
        DisplayAs = 6
        GroupFooterVisible = 7
        NumberFormat = 8
        RankOn = 9
        RankStyle = 10
        SortType = 11
        Visible = 12
    End Enum


    '+++++++++ MODULE LEVEL





    Public Function ChangeDataItemCaption(ByRef searchingCaption As String, ByRef replacingCaption As String, ByVal fieldObject As DynamiCubeLib.Field) As Integer
        ' Any runtime error jumps to err_Change, so the caller gets 0 on success or the error
        ' number, never an exception.
        On Error GoTo err_Change
        Dim thisItem As DynamiCubeLib.DataItem
        ' Every data item whose caption matches exactly, case included, is renamed, not just the
        ' first one. If nothing matches, nothing changes and the result is still 0.
        For Each thisItem In fieldObject.DataItems
            With thisItem
                If StrComp(.Caption, searchingCaption) = 0 Then .Caption = replacingCaption
            End With
        Next
        Return 0
err_Change:
        Return Err().Number
    End Function
    ''' <summary>
    ''' Filtering in this class means hiding data items, so clearing makes every data item visible
    ''' again. A blank name clears all fields; otherwise only the named field is cleared.
    ''' </summary>
    Public Sub ClearFilters(Optional ByVal fieldName As String = "")

        Dim F As DynamiCubeLib.Field
        Dim D As DynamiCubeLib.DataItem
        If fieldName = "" Then
            For Each F In m_cube.Fields
                With F
                    For Each D In .DataItems
                        D.Visible = True
                    Next
                End With
            Next
        Else
            ' Field name was specified.
            F = m_cube.Fields.Item(fieldName)
            With F
                For Each D In .DataItems
                    D.Visible = True
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Turns detail off on every field through HandleView. CollapseField does the same for a single
    ''' named field.
    ''' </summary>
    Public Sub CollapseCube()

        HandleView(False)

    End Sub
    Public Sub CollapseField(ByVal fieldName As String)

        HandleView(False, fieldName)

    End Sub
    ''' <summary>
    ''' Scans the fields in order with an exact, case-sensitive name test. Unlike
    ''' UpdateCubeWithCurrentView, it does not strip square brackets from field names.
    ''' </summary>
    Public Function ContainsField(ByVal fieldName As String) As Boolean

        Dim f As DynamiCubeLib.Field
        For Each f In m_cube.Fields
            If f.Name = fieldName Then Return True
        Next
        Return False

    End Function
    '::::::::: This is the essence of the whole thing.
    Public Sub CreateDBF(ByRef sqlObj As SEQUELobject)
        ' Builds a dBase III file with a header and field descriptors but no records at
        ' TableDataFile, deleting any file already there. Both passes below skip hidden columns,
        ' so the header counts and the descriptors always describe the same set of columns.
        Dim dbfile As Short
        Dim sqlCol As SEQUELcolumn
        Dim LR, LN As Short
        Dim RC As Short
        Dim RL As Short
        Dim BY As Short
        Dim sPath As String

        ' FreeFile returns the next unused file number, which stays open until FileClose at the
        ' end.
        dbfile = CShort(FreeFile())
        sPath = sqlObj.TableDataFile
        z_DeleteFile(sPath)

        DebugPrint("CreateDBF: create empty DBF table.")
        FileOpen(dbfile, sPath, OpenMode.Binary)

        ' First pass: RC counts the visible columns and RL adds up their field widths. Numeric
        ' types get one extra byte and any precision above zero adds one more, the same rule the
        ' second pass applies to LR. Example: a packed column of length 7 with precision 2 adds 9,
        ' and a character column of length 10 adds 10, so RL = 19.
        RC = 0
        For Each sqlCol In sqlObj.SEQUELcolumns
            If sqlCol.ColumnIOAttribute <> SEQUEL.Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                RC = CShort(RC + 1)
                Select Case sqlCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        RL = CShort(RL + sqlCol.ColumnDataLength + 1)
                    Case Else
                        RL = RL + sqlCol.ColumnDataLength
                End Select
                If sqlCol.ColumnDataPrecision > 0 Then
                    RL = CShort(RL + 1)
                End If
            End If
        Next

        ' One more byte holds the deletion flag that dBase puts before each record, so the example
        ' gives RL = 20. The header length is 32 header bytes, plus 32 per field descriptor, plus
        ' 1 terminator byte; two columns give LN = 97.
        RL = CShort(RL + 1)
        LN = CShort(RC * 32 + 33)

        ' Header byte 0 is the dBase III version byte. It is followed by the last-update date as
        ' two-digit year, month and day, one byte each.
        FilePut(dbfile, CByte(3))
        FilePut(dbfile, CByte(CShort(Now.ToString("yy"))))
        FilePut(dbfile, CByte(Month(Now)))
        FilePut(dbfile, CByte(DateAndTime.Day(Now)))
        ' Bytes 4 to 7 hold the record count, which is zero because the table is created empty.
        For BY = 4 To 7
            FilePut(dbfile, CByte(0))
        Next BY
        ' The header length is stored low byte first, then high byte. Example: ten columns give LN
        ' = 353, written as 97 and then 1.
        If LN > 256 Then
            FilePut(dbfile, CByte(LN - Int(LN / 256) * 256))
            FilePut(dbfile, CByte(Int(LN / 256)))
        Else
            FilePut(dbfile, CByte(LN))
            FilePut(dbfile, CByte(0))
        End If

        ' The record length is stored the same way. Example: RL = 300 is written as 44 and then 1.
        If RL > 255 Then
            FilePut(dbfile, CByte(RL - Int(RL / 256) * 256))
            FilePut(dbfile, CByte(Int(RL / 256)))
        Else
            FilePut(dbfile, CByte(RL))
            FilePut(dbfile, CByte(0))
        End If

        ' Bytes 12 to 31 of the header are left as zeros.
        For BY = 12 To 31
            FilePut(dbfile, CByte(0))
        Next BY

        For Each sqlCol In sqlObj.SEQUELcolumns
            If sqlCol.ColumnIOAttribute <> SEQUEL.Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                ' Each descriptor begins with an 11-byte name slot: the name, then zeros up to 10
                ' characters, then one more zero. Example: "QTY" is followed by 7 zeros plus the
                ' extra one.
                FilePut(dbfile, sqlCol.ColumnName, , False) ' Name of the Column.
                If Len(sqlCol.ColumnName) < 10 Then
                    LN = CShort(10 - Len(sqlCol.ColumnName))
                    For BY = 1 To LN
                        FilePut(dbfile, CByte(0))
                    Next BY
                End If
                FilePut(dbfile, CByte(0))
                ' The type letter is N for zoned, packed, binary and float columns, D for dates,
                ' and C for everything else.
                Select Case sqlCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        FilePut(dbfile, "N", , False)
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_DATE
                        FilePut(dbfile, "D", , False)
                    Case Else
                        FilePut(dbfile, "C", , False)
                End Select
                ' These four bytes fill the descriptor's field data address slot.
                FilePut(dbfile, CByte(1))
                FilePut(dbfile, CByte(0))
                FilePut(dbfile, CByte(0))
                FilePut(dbfile, CByte(0))
                ' The width is recomputed with exactly the first-pass rule, so the descriptor
                ' widths add up to RL minus the deletion-flag byte.
                Select Case sqlCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        LR = CShort(sqlCol.ColumnDataLength + 1)
                    Case Else
                        LR = sqlCol.ColumnDataLength
                End Select

                If sqlCol.ColumnDataPrecision > 0 Then
                    LR = CShort(LR + 1)
                End If

                ' Width and decimal count are each written as a single byte.
                FilePut(dbfile, CByte(LR))
                FilePut(dbfile, CByte(sqlCol.ColumnDataPrecision))

                ' Descriptor bytes 18 to 31 are left as zeros, completing 32 bytes per field.
                For BY = 18 To 31
                    FilePut(dbfile, CByte(0))
                Next BY

            End If
        Next

        ' Byte 13 ends the descriptor array; it is the terminator counted in LN's final +1.
        FilePut(dbfile, CByte(13))
        FileClose(dbfile)
        sqlCol = Nothing
    End Sub

    ''' <summary>
    ''' Returns a DynamiCube number format string built from the column's edit word or edit code, or
    ''' "" when neither applies. MarriageDcubeWithSEQUEL leaves NumberFormat unchanged when it gets
    ''' "".
    ''' </summary>
    Private Function DCubeDataFormat(ByRef ascobject As SEQUEL.Data.SEQUELobject, ByRef sqlCol As SEQUELcolumn) As String

        '------------------------------------------'
        ' This function generates the Display      '
        ' Format String for the cube.              '
        '------------------------------------------'
        Dim dCubeDataFormatString As String
        Dim DataFrmCode As String
        Dim SwitchString As String
        Dim noType As Object = Nothing

        dCubeDataFormatString = ""

        With sqlCol
            ' This trimmed edit word is used afterwards only to test whether an edit word exists.
            SwitchString = Trim(.ColumnEditWord)
            If sqlCol.ColumnType <> noType Then

                ' The edit word path runs only when the database is not "*SEQUEL" and the edit
                ' word is not empty, and it returns at once, skipping the edit codes. Spaces
                ' become "#" and "&" becomes a space. Example: '##,&0' becomes ##, 0 once the
                ' quotes are removed.
                If ascobject.DataBase <> "*SEQUEL" Then
                    If Len(.ColumnEditWord) > 0 Then
                        SwitchString = Trim(Replace(.ColumnEditWord, " ", "#"))
                        SwitchString = Replace(SwitchString, "&", " ")
                        ' At most one quote is removed from each end. A lone quote character
                        ' becomes an empty string.
                        If Left(SwitchString, 1) = "'" Or Left(SwitchString, 1) = ControlChars.Quote Then
                            If Len(SwitchString) >= 2 Then
                                SwitchString = Mid(SwitchString, 2)
                            Else
                                SwitchString = ""
                            End If
                        End If
                        If Right(SwitchString, 1) = "'" Or Right(SwitchString, 1) = ControlChars.Quote Then
                            If Len(SwitchString) >= 2 Then
                                SwitchString = Left(SwitchString, Len(SwitchString) - 1)
                            End If
                        End If
                        dCubeDataFormatString = SwitchString
                        Return dCubeDataFormatString
                    End If
                End If

                DataFrmCode = .ColumnEditCode
                If .ColumnType = noType Then Return dCubeDataFormatString
                'Set up Edit codes for 0 Length Edit Codes.
                If DataFrmCode = " " And Len(SwitchString) = 0 Then
                    DataFrmCode = "J"
                End If

                ' This first Select builds the numeric pattern in DataFrmCode. Codes X, Y, W and Z
                ' set the final string directly, and that value survives because the second Select
                ' has no case for them.
                Select Case DataFrmCode
                    Case "X"
                        ' Example: length 5 gives "00000 ;(00000) ", zero-filled with negatives in
                        ' parentheses.
                        dCubeDataFormatString = New String("0", CType(.ColumnDataLength, Integer)) + " ;(" + New String("0", CType(.ColumnDataLength, Integer)) + ") "
                    Case "Y"
                        ' Date masks depend only on length and only apply outside "*SEQUEL". Any
                        ' other length leaves the result "".
                        If ascobject.DataBase <> "*SEQUEL" Then
                            If .ColumnDataLength = 6 Then
                                dCubeDataFormatString = "##/##/##"
                            ElseIf .ColumnDataLength = 8 Then
                                dCubeDataFormatString = "##/##/####"
                            End If
                        End If
                    Case "W"
                        If ascobject.DataBase <> "*SEQUEL" Then
                            If .ColumnDataLength = 5 Then
                                dCubeDataFormatString = "##/###"
                            ElseIf .ColumnDataLength = 6 Then
                                dCubeDataFormatString = "####/##"
                            ElseIf .ColumnDataLength = 7 Then
                                dCubeDataFormatString = "####/###"
                            ElseIf .ColumnDataLength = 8 Then
                                dCubeDataFormatString = "####/##/##"
                            End If
                        End If
                    Case "Z"
                        dCubeDataFormatString = New String("#", CType(.ColumnDataLength, Integer)) + " ;(" + New String("#", CType(.ColumnDataLength, Integer)) + ") "

                    ' Example: precision 2 gives "#,###.00", and precision 0 gives "#,##0".
                    Case "1", "J", "N", "A"
                        If .ColumnDataPrecision > 0 Then
                            DataFrmCode = "#,###." + New String("0", CType(.ColumnDataPrecision, Integer))
                        Else
                            DataFrmCode = "#,##0"
                        End If

                    Case "2", "K", "O", "B"
                        DataFrmCode = "#,###"
                        If .ColumnDataPrecision > 0 Then
                            DataFrmCode = DataFrmCode + "." + New String("0", CType(.ColumnDataPrecision, Integer))
                        End If

                    ' No grouping here. Example: length 7 with precision 2 gives "#####.00", and
                    ' length 5 with precision 0 gives "####0".
                    Case "3", "L", "P", "C"
                        If .ColumnDataPrecision > 0 Then
                            DataFrmCode = New String("#", CType(.ColumnDataLength - .ColumnDataPrecision, Integer)) + "." + New String("0", CType(.ColumnDataPrecision, Integer))
                        Else
                            DataFrmCode = New String("#", .ColumnDataLength - (.ColumnDataPrecision + 1)) + "0"
                        End If

                    ' Digit placeholders only, with no grouping and no forced leading zero.
                    Case "4", "M", "Q", "D", " ", Nothing
                        DataFrmCode = New String("#", CType(.ColumnDataLength - .ColumnDataPrecision, Integer))
                        If .ColumnDataPrecision > 0 Then DataFrmCode = DataFrmCode + "." + New String("0", CType(.ColumnDataPrecision, Integer))
                End Select

                ' A non-blank currency symbol is put in front of the pattern. Results already set
                ' for X, Y, W and Z do not get it.
                If Len(Trim(.ColumnEditCurSym)) > 0 Then
                    DataFrmCode = .ColumnEditCurSym + DataFrmCode
                End If

                ' This Select tests the original ColumnEditCode, not DataFrmCode, which now holds
                ' a pattern. A blank code mapped to J above therefore lands in the " " case.
                ' Example: code "1" with pattern "#,###.00" gives "#,###.00 ;(#,###.00) ". Codes N
                ' to Q get no negative section.
                Select Case .ColumnEditCode
                    Case "1", "2", "3", "4"
                        If .ColumnType <> noType Then
                            dCubeDataFormatString = DataFrmCode + " ;(" + DataFrmCode + ") "
                        End If
                    Case "A", "B", "C", "D"
                        If .ColumnType <> noType Then
                            dCubeDataFormatString = DataFrmCode + "  ;(" + DataFrmCode + ")"
                        End If
                    Case " ", Nothing, "J", "K", "L", "M"
                        If .ColumnType <> noType Then
                            dCubeDataFormatString = DataFrmCode + " ;(" + DataFrmCode + ")"
                        End If
                    Case "N", "O", "P", "Q"
                        dCubeDataFormatString = DataFrmCode
                End Select
            End If
        End With
        Return dCubeDataFormatString
    End Function
    ''' <summary>
    ''' Expands one more level of detail on the chosen axis. It beeps and does nothing when the axis
    ''' has at most one field or is already fully expanded.
    ''' </summary>
    Public Sub DrillAhead(eAxis As AxisEnum)

        Dim V As Integer = 0
        If eAxis = AxisEnum.ColumnAxis Then
            If m_cube.ColFields.Count <= 1 Then
                Beep() : Exit Sub
            End If
            ' Stacked data fields add a heading level, so subtracting 2 instead of 1 gives the
            ' 0-based position of the deepest column field shown. Example: 3 column fields, 2
            ' visible data fields and a max depth of 3 give V = 1, so ShowDetail(True) runs on
            ' position 1.
            V = m_cube.GetMaxColDepth()
            Dim mdfShift As Boolean = GetVisibleDataFieldCount() > 1
            If V = 0 Then Beep() : Exit Sub
            If V > 0 And mdfShift = True Then
                V -= 2
            Else
                V -= 1
            End If

            ' V at the last position means there is no deeper column field to expand.
            If m_cube.ColFields.Count - 1 = V Then
                Beep() : Exit Sub
            End If
            m_cube.ColFields.ItemByPosition(CType(V, Short)).ShowDetail(True)
        Else
            ' We're working with the Row Axis
            If m_cube.RowFields.Count <= 1 Then Beep() : Exit Sub
            ' Rows have no data-field level. Example: 3 row fields shown to depth 1 give V = 0,
            ' which expands the field at position 0.
            V = m_cube.GetMaxRowDepth() - 1

            If V = m_cube.RowFields.Count - 1 Then
                Beep() : Exit Sub
            End If
            m_cube.RowFields.ItemByPosition(CType(V, Short)).ShowDetail(True)
        End If

    End Sub
    ''' <summary>
    ''' Collapses the deepest visible level on the chosen axis. It beeps when the axis has at most
    ''' one field or is already at the top.
    ''' </summary>
    Public Sub DrillBack(eAxis As AxisEnum)

        Dim Depth As Integer
        Dim CC As Integer

        Dim isDFStacked As Boolean

        If eAxis = AxisEnum.ColumnAxis Then
            If m_cube.ColFields.Count <= 1 Then
                Beep() : Exit Sub
            End If
            ' we're working with the Column Axis
            Do Until CC >= m_cube.ColCount
                If Depth < m_cube.GetColDepth(CC) Then
                    Depth = m_cube.GetColDepth(CC)
                End If
                CC = m_cube.GetNextCol(CC)
            Loop
            isDFStacked = GetVisibleDataFieldCount() > 1
            If Depth = 0 Then
                Beep() : Exit Sub
            End If
            ' Together with the adjustment after the negative check, the net offset is -3 when
            ' data fields are stacked and -2 when they are not. Example: unstacked depth 3 gives
            ' position 1, which is collapsed.
            If Depth > 0 And isDFStacked = True Then
                Depth -= 3
            Else
                Depth -= 1
            End If
            ' A negative result means nothing can be collapsed.
            If Depth < 0 Then
                Beep() : Exit Sub
            End If
            Depth += IIf(isDFStacked, 0, -1)
            ' Now find the col field with this depth

            For CC = 0 To m_cube.ColFields.Count - 1
                ' The match is found through each field's Position rather than ItemByPosition. If
                ' no field has that position, the method ends without any change.
                If m_cube.ColFields.Item(CC).Position = Depth Then
                    m_cube.ColFields.Item(CC).ShowDetail(False)
                    Exit Sub
                End If
            Next

        Else
            ' Working with the Row axis
            If m_cube.RowFields.Count <= 1 Then
                Beep() : Exit Sub
            End If
            ' The same walk runs over rows with a fixed offset of 2. Example: depth 2 gives
            ' position 0.
            Do Until CC >= m_cube.RowCount
                If Depth < m_cube.GetRowDepth(CC) Then
                    Depth = m_cube.GetRowDepth(CC)
                End If
                CC = m_cube.GetNextRow(CC)
            Loop
            Depth -= 2
            If Depth < 0 Then Beep() : Exit Sub
            ' Now find the row field with this depth
            For CC = 0 To m_cube.RowFields.Count - 1
                If m_cube.RowFields.Item(CC).Position = Depth Then
                    m_cube.RowFields.Item(CC).ShowDetail(False)
                    Exit Sub
                End If
            Next

        End If
    End Sub
    Public Sub ExpandCube()
        HandleView(True)
    End Sub


    Public Sub ExpandField(ByVal fieldName As String)
        HandleView(True, fieldName)
    End Sub
    ''' <summary>
    ''' Returns how many data items of the field are left visible. It returns 0 and leaves the
    ''' filters untouched when nothing matches.
    ''' </summary>
    Public Function Find(ByVal fieldObject As DynamiCubeLib.Field, ByVal textToFind As String, Optional ByVal showResultsOnRow As Boolean = False) As Integer

        ' By definition, Find looks in the DataItems Caption members, no the DataItem Name.
        Dim I As Short = 0
        Dim itemCount As Integer = 0
        Dim D As DynamiCubeLib.DataItem
        Dim match As Boolean = False
        Dim F As DynamiCubeLib.Field
        ' <<<<<<<<<<<<------------------ Check to see if any data items match this find pattern.

        ' Loop through each data item.
        For I = 0 To fieldObject.DataItems.Count - 1
            D = fieldObject.DataItems.Item(I)
            If InStr(1, D.Caption, textToFind, CompareMethod.Text) > 0 Then
                match = True : Exit For
            End If
            D = Nothing
        Next
        ' <<<<<<<<<<<<------------------ Only go further if there is a match.
        If match = True Then
            ' First, clear all the filters.
            ClearFilters(fieldObject.Name)

            ' ClearFilters has just made every item visible, so this pass hides only the
            ' non-matches. Example: captions North, Northeast and South searched with "north"
            ' leave 2 shown.
            For I = 0 To fieldObject.DataItems.Count - 1
                D = fieldObject.DataItems.Item(I)
                If InStr(1, D.Caption, textToFind, CompareMethod.Text) > 0 Then
                    D.Visible = True
                    itemCount += 1
                Else
                    D.Visible = False
                End If
                D = Nothing
            Next
            ' The searched field moves to the row axis and every other row or column field moves
            ' to the page axis. Data and page fields are left where they are.
            If showResultsOnRow = True Then
                ' Make the field show up on the row axis, pivot any other fields.
                For I = 0 To m_cube.Fields.Count - 1
                    F = m_cube.Fields.Item(I)
                    If F.Name = fieldObject.Name Then
                        F.Orientation = OrientationConstants.orRow
                    Else
                        If F.Orientation = OrientationConstants.orColumn Or F.Orientation = OrientationConstants.orRow Then
                            F.Orientation = OrientationConstants.orPage
                        End If
                    End If
                    F = Nothing
                Next
            End If
        End If
        Find = itemCount
    End Function
    ''' <summary>
    ''' If the field or the item is missing, the error handler returns Nothing instead of raising.
    ''' </summary>
    Public Function GetDataItem(ByVal fieldName As String, ByVal dataItemName As String) As DynamiCubeLib.DataItem
        On Error GoTo NoItem
        Return m_cube.Fields.Item(fieldName).DataItems.Item(dataItemName)
NoItem:
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the first item whose caption matches exactly, case included, or Nothing when none
    ''' does.
    ''' </summary>
    Public Function GetDataItemFromCaption(ByVal fieldObject As DynamiCubeLib.Field, ByVal dataitemCaption As String) As DynamiCubeLib.DataItem
        Dim I As DynamiCubeLib.DataItem
        Dim retVal As DynamiCubeLib.DataItem
        For Each I In fieldObject.DataItems
            If StrComp(I.Caption, dataitemCaption) = 0 Then
                retVal = I
                Exit For
            End If
        Next
        Return retVal
    End Function
    Public Function GetDataItemFromHitRecord(ByVal hitRec As DynamiCubeLib.HitRecord) As DynamiCubeLib.DataItem
        ' This function returns a DataItem object based upon the information stored in the current HitRecord object.
        ' If the hit is positioned at a cell or a header, then this method returns the DataItem that the user
        ' would consider to be "clicked" on.
        ' If ther was no dataitem this function returns Nothing.
        ' Otherwise, a Dataitem object is returned.

        Dim retVal As DynamiCubeLib.DataItem = Nothing
        ' Only header hits can name a data item. Data cells and grid areas return Nothing.
        If hitRec.Area <> HAArea.renColRowField And hitRec.Area <> HAArea.renRowColField Then Return Nothing

        Dim field As DynamiCubeLib.Field = GetFieldFromHitRecord(hitRec)
        If field Is Nothing Then Return Nothing ' error occurred.

        ' The caption under the hit, at the field's level, is looked up by text. When captions
        ' repeat, the first item with that caption is returned.
        If field.Orientation = DynamiCubeLib.OrientationConstants.orRow Or field.Orientation = DynamiCubeLib.OrientationConstants.orColumn Then
            ' Between rows of data.  It can be a dataitem.
            Dim headingData As String = GetHeadingFromPoint(field.Name, hitRec.Row, hitRec.Column)
            retVal = GetDataItemFromCaption(field, headingData)
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Returns a connection string whose data source is the folder that holds sPath. The provider
    ''' depends on a registry setting and on bAlternateADO.
    ''' </summary>
    Public Function GetDCubeConnect(ByVal sPath As String, Optional ByVal bAlternateADO As Boolean = False) As String

        Dim ADOobject As String
        Dim sClientTableADO As String = ""
        Dim connectString As String = ""

        ADOobject = "FP"

        Try
            ' If the key or the value is missing, reading it throws; the Catch logs this and "FP"
            ' stays. A value of one character or less also keeps "FP".
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
                sClientTableADO = CType(regKey.GetValue("ClientTableADO"), String)
            End Using
            If sClientTableADO.Length > 1 Then
                ADOobject = sClientTableADO
                DebugPrint("GetDCubeConnect ADO default from registry: " & ADOobject)
            End If
        Catch ex As System.Exception
            DebugPrint("GetDCubeConnect ADO default from registry error: " + ex.ToString)
        End Try

        ' The data source must be the directory, so the file name is cut off after the last
        ' backslash.
        sPath = z_GetPath(sPath)

        ' "FP" selects the Visual FoxPro OLE DB provider and any other value selects Jet with
        ' dBase III. bAlternateADO swaps the two, which RefreshCubeData relies on for its retries.
        If ADOobject = "FP" Then
            If bAlternateADO Then
                connectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & ";Extended Properties=dBase III;Persist Security Info=False"
            Else
                connectString = "Provider=VFPOLEDB.1;Data Source=" & sPath & ";Password=;Collating Sequence=MACHINE"
            End If
        Else
            If bAlternateADO Then
                connectString = "Provider=VFPOLEDB.1;Data Source=" & sPath & ";Password=;Collating Sequence=MACHINE"
            Else
                connectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & ";Extended Properties=dBase III;Persist Security Info=False"
            End If
        End If

        DebugPrint("DCubeHelperMethods_GetDCubeConnect: " & ADOobject & " " & CStr(bAlternateADO) & " " & connectString)

        Return connectString

    End Function
    ''' <summary>
    ''' Repeats delimiter Count times. Example: 3 and "," give ",,,".
    ''' </summary>
    Public Function GetDelimiters(ByRef Count As Short, ByRef delimiter As Object) As String
        Dim I As Integer
        Dim J As String
        For I = 1 To Count
            J = J & delimiter
        Next I
        GetDelimiters = J
    End Function
    ''' <summary>
    ''' Returns the first field whose caption matches exactly, case included. It returns Nothing
    ''' when the cube has no fields, when nothing matches, or on error.
    ''' </summary>
    Public Function GetFieldbyCaption(ByRef searchingCaption As String) As DynamiCubeLib.Field
        On Error GoTo reqdFieldNotFound
        Dim I As Integer
        Dim thisField As DynamiCubeLib.Field = Nothing

        If m_cube.Fields.Count < 1 Then Return thisField
        For I = 0 To m_cube.Fields.Count - 1
            If StrComp(m_cube.Fields.Item(I).Caption, searchingCaption) = 0 Then
                Return m_cube.Fields.Item(I)
            End If
        Next
        Return thisField
reqdFieldNotFound:
        Return Nothing
    End Function
    ''' <summary>
    ''' Resolves the cube field for each hit area. Any area not listed leaves retField as Nothing.
    ''' </summary>
    Public Function GetFieldFromHitRecord(ByRef hitRec As DynamiCubeLib.HitRecord) As DynamiCubeLib.Field
        ' Returns the Field Object pertinant to the current mouse position and state.
        Dim retField As DynamiCubeLib.Field
        Dim cnt As Integer
        Select Case hitRec.Area
            Case HAArea.renData
                ' A data cell maps to the data field that feeds its column.
                retField = m_cube.GetDataFieldFromColumn(hitRec.Column)
            Case HAArea.renColRowField
                ' ColHeading Area
                If hitRec.Field Is Nothing Then
                    retField = m_cube.GetDataFieldFromColumn(hitRec.Column)
                Else
                    ' Is there multi or one data item.
                    cnt = m_cube.GetColDepth(hitRec.Column)

                    If GetVisibleDataFieldCount() > 1 Then cnt -= 1
                    If (hitRec.Field.Position + 1) < cnt Then
                        retField = hitRec.Field
                    Else
                        retField = m_cube.ColFields.ItemByPosition(CType(cnt - 1, Short))
                    End If
                End If
            Case HAArea.renRowColField
                ' A row-header hit with no field returns Nothing; otherwise it uses the same depth
                ' rule without the data-field adjustment.
                If hitRec.Field Is Nothing Then Return Nothing
                ' Is there multi or one data item.
                cnt = m_cube.GetRowDepth(hitRec.Row)

                If (hitRec.Field.Position + 1) < cnt Then
                    retField = hitRec.Field
                Else
                    retField = m_cube.RowFields.ItemByPosition(CType(cnt - 1, Short))
                End If
            ' In the grid areas, Column or Row is used directly as the field position.
            Case HAArea.renColGrid ' Column of the cube.
                retField = m_cube.ColFields.ItemByPosition(CType(hitRec.Column, Short))
            Case HAArea.renRowGrid ' Cell
                retField = m_cube.RowFields.ItemByPosition(CType(hitRec.Row, Short))
            Case HAArea.renPageGrid
                retField = m_cube.PageFields.ItemByPosition(CType(hitRec.Column, Short))
        End Select
        Return retField

    End Function
    ''' <summary>
    ''' Headings are read by 1-based level, Position + 1. Errors are resumed, so an unknown field
    ''' yields "", as does a page or data orientation.
    ''' </summary>
    Public Function GetHeadingFromPoint(ByRef fieldName As String, ByVal rowNumber As Integer, ByVal colNumber As Integer) As String

        On Error Resume Next ' Field name is not valid, or hitrecord is flawed.

        Dim fObject As DynamiCubeLib.Field
        GetHeadingFromPoint = ""
        fObject = m_cube.Fields.Item(fieldName)

        If fObject Is Nothing Then
            GetHeadingFromPoint = ""
        Else
            ' We must look on either row or column.
            Select Case fObject.Orientation
                Case DynamiCubeLib.OrientationConstants.orColumn
                    GetHeadingFromPoint = m_cube.ColHeading(colNumber, fObject.Position + 1).caption
                    Exit Function
                Case DynamiCubeLib.OrientationConstants.orRow
                    GetHeadingFromPoint = m_cube.RowHeading(rowNumber, fObject.Position + 1).caption
                    Exit Function
                Case Else
                    GetHeadingFromPoint = ""
            End Select
        End If

    End Function
    ''' <summary>
    ''' Joins the captions of levels 1 to MaxDepth with the delimiter. On the column axis it can
    ''' also append the data field caption.
    ''' </summary>
    Public Function GetHeadingInformation(ByVal eArea As AxisEnum, ByVal rowColNumber As Short, ByVal desiredDepth As Short, Optional ByVal delimeter As String = ", ") As String

        ' Gets heading information from a row, downwards up to the desired depth.
        ' As all you should need is the first item in a group, there shouldn't be any issues here.
        ' Depth is the depth (useful when pivoting row to column fields and vice versa)
        ' Row (sometimes) or Col Number is the row or column index.
        ' Delimiter is the tying string you use to delimit several field heads together.
        On Error Resume Next
        Dim headString As String = "",
            Dummy As String = "",
            MaxDepth As Short,
            startDepth As Short
        If eArea <> AxisEnum.ColumnAxis And eArea <> AxisEnum.RowAxis Then
            MsgBox("Invalid AxisEnum. Valid Values are 2 (ColumnAxis) or 3 (RowAxis)", MsgBoxStyle.Critical, Nothing)
            Return ""
        End If
        ' This is a delimited list of headings.
        ' we want to see if we need to actually display the column heading.
        ' Only display it if we have a data field stacked normally.
        Dim startPos As Short, maxPos As Short
        Dim stackData As Boolean
        ' Example: 3 row fields, a row depth of 2 and desiredDepth 3 give MaxDepth 2, so the
        ' result is "A, B". A desiredDepth above the field count returns "".
        If eArea = AxisEnum.RowAxis Then
            ' row something
            maxPos = CType(m_cube.RowFields.Count, Short)
            startDepth = m_cube.GetRowDepth(rowColNumber)

            If desiredDepth < maxPos Then
                MaxDepth = CType(IIf(desiredDepth > startDepth, startDepth, desiredDepth), Short)
            ElseIf desiredDepth = maxPos Then
                MaxDepth = startDepth
            Else
                Return ""
            End If
            For startPos = 1 To MaxDepth
                headString = headString + Dummy
                headString = headString & m_cube.RowHeading(rowColNumber, startPos).caption
                Dummy = delimeter
            Next
        Else
            ' When data fields are stacked, startDepth leaves out the data-field level. A
            ' desiredDepth at or below the field count is limited to startDepth, and any larger
            ' value uses startDepth in full.
            stackData = GetVisibleDataFieldCount() > 1
            maxPos = m_cube.ColFields.Count
            startDepth = m_cube.GetColDepth(rowColNumber) + IIf(stackData, -1, 0)
            If desiredDepth <= maxPos Then
                MaxDepth = CType(IIf(desiredDepth > startDepth, startDepth, desiredDepth), Short)
            ElseIf desiredDepth = maxPos Then
                MaxDepth = startDepth
            Else
                MaxDepth = startDepth
            End If
            For startPos = 1 To MaxDepth
                headString = headString + Dummy
                headString = headString & m_cube.ColHeading(rowColNumber, startPos).caption
                Dummy = delimeter
            Next
            ' With no column levels and no stacking, Dummy is still "", so the data field caption
            ' is added without a leading delimiter. Otherwise the caption at level maxPos + 1, the
            ' data-field level, is appended.
            If desiredDepth <= maxPos + 1 Then
                If startDepth = 0 And stackData = False Then
                    ' This is the case of no column or data fieldsstacked.
                    headString = headString & Dummy & m_cube.GetDataFieldFromColumn(rowColNumber).Caption
                ElseIf desiredDepth > startDepth Then
                    headString = headString + Dummy
                    'Assume that the header(s) for a data item column are to be placed
                    'in the column just to the right of the farthest established header.
                    headString = headString & m_cube.ColHeading(rowColNumber, maxPos + 1).caption
                End If
            End If
        End If
        Return headString
    End Function
    ''' <summary>
    ''' Adds up the widths of the row fields from position 0 to the deepest one shown. Example:
    ''' widths 100 and 80 at depth 2 give 180. It returns 0 when there are no row fields.
    ''' </summary>
    Public Function GetRowAreaWidth() As Integer
        Dim J, M, I As Integer
        If m_cube.RowFields.Count = 0 Then
            GetRowAreaWidth = 0
            Exit Function
        End If

        I = m_cube.GetMaxRowDepth() - 1
        For J = 0 To I
            M = M + m_cube.RowFields.ItemByPosition(CType(J, Short)).Width
        Next J
        GetRowAreaWidth = M
    End Function

    ''' <summary>
    ''' More than one visible data field is treated throughout this class as stacked data fields,
    ''' meaning one extra column heading level.
    ''' </summary>
    Public Function GetVisibleDataFieldCount() As Integer
        Dim I As Integer
        Dim K As Integer
        For I = 0 To m_cube.DataFields.Count - 1
            If m_cube.DataFields.Item(I).Visible Then K += 1
        Next
        Return K
    End Function
    ''' <summary>
    ''' ShowDetail(True) expands and ShowDetail(False) collapses. A blank name applies it to every
    ''' field, not only the row and column fields.
    ''' </summary>
    Private Sub HandleView(ByVal explodeCube As Boolean, Optional ByVal fieldName As String = "")

        If fieldName = "" Then
            Dim X As Integer
            For X = 0 To m_cube.Fields.Count - 1
                m_cube.Fields.Item(X).ShowDetail(explodeCube)
            Next
        Else
            ' Specific field being collapsed or expanded.
            m_cube.Fields.Item(fieldName).ShowDetail(explodeCube)
        End If

    End Sub

    ''' <summary>
    ''' Must be called before any method that uses the cube. The given control serves all later
    ''' calls on this instance.
    ''' </summary>
    Public Sub Init(ByRef cube As AxDynamiCubeLib.AxDCube)
        m_cube = cube

    End Sub
    ''' <summary>
    ''' Reports whether the field's heading level at the selection start holds a data item. On
    ''' success it writes that item's name back through dataItemName.
    ''' </summary>
    Public Function IsDataItemDisplayed(ByVal cubeField As DynamiCubeLib.Field, Optional ByRef dataItemName As String = "NOT_PROVIDED") As Boolean

        Dim CC As Integer
        Dim RR As Integer
        Dim ptrPos As Integer

        ' The heading object at the field's level must be a data item, and that level must be
        ' within the row's depth. Example: a field at position 1 and a row depth of 2 pass the
        ' check.
        If cubeField.Orientation = DynamiCubeLib.OrientationConstants.orRow Then
            RR = m_cube.SelStartRow
            ptrPos = cubeField.Position + 1
            If TypeName(m_cube.RowHeading(RR, ptrPos)) = "IDataItem" Then
                If cubeField.Position + 1 <= m_cube.GetRowDepth(RR) Then
                    IsDataItemDisplayed = True
                    dataItemName = CType(m_cube.RowHeading(RR, ptrPos).Name, String)
                Else
                    IsDataItemDisplayed = False
                End If
            Else
                IsDataItemDisplayed = False
            End If

        ElseIf cubeField.Orientation = DynamiCubeLib.OrientationConstants.orColumn Then
            CC = m_cube.SelStartCol
            ptrPos = cubeField.Position + 1
            If TypeName(m_cube.ColHeading(CC, ptrPos)) = "IDataItem" Then
                ' When data fields are stacked, the last level of the column belongs to the data
                ' field, so the field level must be strictly less than the depth.
                If GetVisibleDataFieldCount() > 1 Then
                    IsDataItemDisplayed = (cubeField.Position + 1 < m_cube.GetColDepth(CC))
                Else
                    IsDataItemDisplayed = (cubeField.Position + 1 <= m_cube.GetColDepth(CC))
                End If
                If (IsDataItemDisplayed = True) Then dataItemName = CType(m_cube.ColHeading(CC, ptrPos).Name, String)
            Else
                IsDataItemDisplayed = False
            End If
        Else
            IsDataItemDisplayed = False
        End If

    End Function

    ''' <summary>
    ''' Applies the data type, caption and number format of each column whose name equals sName
    ''' exactly to the given field.
    ''' </summary>
    Public Sub MarriageDcubeWithSEQUEL(ByRef ascobject As SEQUEL.Data.SEQUELobject, ByRef f As DynamiCubeLib.Field, ByVal sName As String)
        Dim t As String
        Dim localDataColumn As SEQUELcolumn
        Dim Dcfmt As String

        For Each localDataColumn In ascobject.SEQUELcolumns

            With localDataColumn

                If .ColumnName = sName Then
                    Select Case .ColumnType
                        Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                            t = "f.DataType = 2"
                            DebugPrint(t)
                            f.DataType = DynamiCubeLib.DataTypeConstants.ctNumber
                        Case SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR, SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR
                            f.DataType = DynamiCubeLib.DataTypeConstants.ctString
                            t = "f.DataType = 1"
                            DebugPrint(t)
                        Case Else
                            f.DataType = DynamiCubeLib.DataTypeConstants.ctString
                            t = "f.DataType = 1"
                            DebugPrint(t)
                    End Select

                    ' The caption is made from the three headings joined with spaces. Example:
                    ' "Net", "" and "Sales" give "Net  Sales" with two spaces. When all three are
                    ' blank, the display name is used.
                    t = Trim(Trim(.ColumnHeading1) + " " + Trim(.ColumnHeading2) + " " + Trim(.ColumnHeading3))
                    If Len(Trim(t)) < 1 Then
                        t = .ColumnDisplayName
                    End If
                    f.Caption = t
                    t = "f.Caption = " + ControlChars.Quote + t + ControlChars.Quote
                    DebugPrint(t)

                    ' Only numeric fields get a format. An empty format string keeps the field's
                    ' current NumberFormat.
                    If f.DataType = DynamiCubeLib.DataTypeConstants.ctNumber Then
                        Dcfmt = DCubeDataFormat(ascobject, localDataColumn)
                        If Len(Dcfmt) > 0 Then
                            t = "f.NumberFormat = " + ControlChars.Quote + Dcfmt + ControlChars.Quote
                            DebugPrint(t)
                            f.NumberFormat = Dcfmt
                        End If
                    End If
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' The definition file holds the saved cube layout bytes, then text, then a 4-byte length of
    ''' the layout part. The layout goes to a temporary .cub file and the text is returned.
    ''' </summary>
    Public Function ReadCubeDef(ByRef ascobject As SEQUEL.Data.SEQUELobject) As String

        Dim sPath As String
        Dim w As Integer
        Dim count As Integer
        Dim b() As Byte
        Dim sd As Integer

        sPath = ascobject.TableDefFile
        ' When the definition file is missing, LoadClientTableDef is asked to create it before it
        ' is opened.
        If Not FileDoesExist(sPath, 64) Then
            DebugPrint("ReadCubeDef: before LoadClientTableDef.")
            ascobject.LoadClientTableDef()
        End If

        ' looking for the length stored at the end of the file.
        w = FreeFile()
        FileOpen(w, sPath, OpenMode.Binary)
        ' Seek positions count from 1, so LOF - 3 is the first of the last four bytes, and FileGet
        ' into an Integer reads those four bytes.
        Seek(w, LOF(w) - 3) ' point to the last four bytes of the file.
        FileGet(w, count) ' length of the saved cube layout.
        ' Example: in a 1000-byte file with count 600, bytes 1 to 600 become the layout and the
        ' 396 characters from position 601 are returned.
        ReDim b(count - 1) ' 0 Based array
        Seek(w, 1)  ' seek to beginning.
        FileGet(w, b)
        sd = FreeFile()

        ' Any earlier temporary layout file with this name is deleted first, then the layout bytes
        ' are written to it.
        sPath = GetTempDir() & "SavedCubeLayoutX.cub"
        z_DeleteFile(sPath)
        DebugPrint("ReadCubeDef: write cube def to " & sPath)
        FileOpen(sd, sPath, OpenMode.Binary)
        FilePut(sd, b)
        FileClose(sd)
        Seek(w, count + 1)
        ReadCubeDef = InputString(w, CInt(LOF(w) - count - 4))
        FileClose(w)


    End Function
    ''' <summary>
    ''' Makes up to four RefreshData calls and logs each failure. The result is True at the first
    ''' check that finds Err.Number zero and False otherwise.
    ''' </summary>
    Public Function RefreshCubeData(ByRef ascobject As SEQUEL.Data.SEQUELobject) As Boolean
        On Error Resume Next
        With m_cube
            .RefreshData()
            If Err().Number <> 0 Then
                RefreshCubeData = False
                DebugPrint("RefreshCubeData: 1st attempt failed: " & Err().Number & " " & Err().Description)
                Application.DoEvents()
                .RefreshData()
                If Err().Number <> 0 Then
                    RefreshCubeData = False
                    DebugPrint("RefreshCubeData: 2nd attempt failed: " & Err().Number & " " & Err().Description)
                    DebugPrint("RefreshCubeData: switching to alternate connection string")
                    ' After two failures, the cube's connection is switched to the alternate
                    ' provider. It stays switched after this method returns.
                    .DCConnect = GetDCubeConnect(ascobject.TableDataFile, True)
                    .RefreshData()
                    If Err().Number <> 0 Then
                        RefreshCubeData = False
                        DebugPrint("RefreshCubeData: 3rd attempt failed: " & Err().Number & " " & Err().Description)
                        Application.DoEvents()
                        .RefreshData()
                        If Err().Number <> 0 Then
                            RefreshCubeData = False
                            DebugPrint("RefreshCubeData: 4th attempt failed: " & Err().Number & " " & Err().Description)
                        Else
                            RefreshCubeData = True
                        End If
                    Else
                        RefreshCubeData = True
                    End If
                Else
                    RefreshCubeData = True
                End If
            Else
                RefreshCubeData = True
            End If
        End With

    End Function
    ''' <summary>
    ''' Inverts each item's visibility, so shown items become hidden and hidden items are shown.
    ''' </summary>
    Public Sub ToggleFilter(ByVal fieldName As String)
        Dim f As DynamiCubeLib.Field = m_cube.Fields.Item(fieldName)
        Dim d As DynamiCubeLib.DataItem
        For Each d In f.DataItems
            d.Visible = Not d.Visible
        Next
    End Sub
    Public Sub UpdateCubeWithCurrentView(ByRef ascobject As SEQUEL.Data.SEQUELobject)
        ' No need to innovate, code new functionality or even change previous code
        ' UNLESS IT ALREADY WORKS.
        '
        ' We are keeping current filter information for calculated fields, totalling, how they are facilitated, etc.
        ' We are keeping that information for those fields that already exist as data/page/row/column fields.
        ' This is done such that subsequent query optimizations, etc, will not effect what the user is seeing.
        '
        ' At this level, there is no:
        ' Sort order.
        ' View Filter which the user adds.
        ' Need to optimize the view.
        ' Not the cutting out of extraneous fields.
        ' It just adds columns to an existing view.
        ' This was an enhancement to improve functionality and accomodate the changes we made and require when we made the
        ' Last Years/Last Month calculated fields.

        On Error GoTo UpdateCubeError

        ' We do a delete/add of a data to row, etc.  A usual by-product of calculated fields.
        ' 1. Gather up all SEQUEL columns that are allowed in the view.
        Dim fCol As SEQUELcolumn
        ' sColNames holds the names of all visible columns, keyed by name. sCurNames will hold the
        ' cube's current field names.
        Dim sColNames As New StringCollection
        Dim sCurNames As New StringCollection
        Dim A, C, D As Short
        For Each fCol In ascobject.SEQUELcolumns
            If fCol.ColumnIOAttribute <> SEQUEL.Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                sColNames.Add(fCol.ColumnName, fCol.ColumnName)
            End If
        Next

        Dim dfn As DynamiCubeLib.Field
        Dim fldName As String

        ' The loops run backwards because each Delete shifts the indexes of the items after it. A
        ' bracketed name is compared without its first and last characters; for example, "[Sales]"
        ' becomes "Sales".
        For C = m_cube.DataFields.Count - 1 To 0 Step -1
            ' 2. Get all data field names that should no longer be visible as data fields.
            ' Calculated fields are always kept.
            dfn = m_cube.DataFields.Item(C)
            fldName = dfn.Name
            If Left(fldName, 1) = "[" Then fldName = Mid(fldName, 2, Len(fldName) - 2)
            If sColNames.Exists(fldName) = False Then
                If dfn.Calculated = False Then
                    DebugPrint("UpdateCubeWithCurrentView: Field " & fldName & " no longer exists, removing as a data field." & vbCrLf)
                    m_cube.DataFields.Delete(fldName)
                End If
            End If

        Next
        ' 3. Remove any column or row or page fields that no longer exist.
        For C = m_cube.ColFields.Count - 1 To 0 Step -1
            ' The column, row and page loops remove fields whose columns are gone. Unlike data
            ' fields, calculated ones get no exception here.
            dfn = m_cube.ColFields.Item(C)
            fldName = dfn.Name
            If Left(fldName, 1) = "[" Then fldName = Mid(fldName, 2, Len(fldName) - 2)
            If sColNames.Exists(fldName) = False Then
                DebugPrint("UpdateCubeWithCurrentView: Field " & fldName & " no longer exists, removing as a column field.")
                m_cube.ColFields.Delete(fldName)
            End If
        Next
        For C = m_cube.RowFields.Count - 1 To 0 Step -1
            dfn = m_cube.RowFields.Item(C)
            fldName = dfn.Name
            If Left(fldName, 1) = "[" Then fldName = Mid(fldName, 2, Len(fldName) - 2)
            If sColNames.Exists(fldName) = False Then
                DebugPrint("UpdateCubeWithCurrentView: Field " & fldName & " no longer exists, removing as a row field.")
                m_cube.RowFields.Delete(fldName)
            End If
        Next
        For C = m_cube.PageFields.Count - 1 To 0 Step -1
            dfn = m_cube.PageFields.Item(C)
            fldName = dfn.Name
            If Left(fldName, 1) = "[" Then fldName = Mid(fldName, 2, Len(fldName) - 2)
            If sColNames.Exists(fldName) = False Then
                DebugPrint("UpdateCubeWithCurrentView: Field " & fldName & " no longer exists, removing as a page field.")
                m_cube.PageFields.Delete(fldName)
            End If
        Next

        ' Collect the names of the fields currently in the cube.
        For A = 0 To m_cube.Fields.Count - 1
            ' Names are stored with the brackets stripped, so they compare directly with
            ' sColNames.
            fldName = m_cube.Fields.Item(A).Name
            If Left(fldName, 1) = "[" Then fldName = Mid(fldName, 2, Len(fldName) - 2)
            sCurNames.Add(fldName, fldName)
        Next

        ' Compare the SEQUEL columns with the current I/O attributes:
        ' If the attribute is SortAndOmit then the column cannot be in the list:
        ' If the sort or omit tab contains a column that does not exist, then break out of this process.


        Dim sqlColumn As Object
        Dim hasNewFields As Boolean = False
        ' This loop only sets a flag. When every visible column is already a field, the cube is
        ' left as it is.
        For Each sqlColumn In sColNames
            ' Each is checked to see if it matches any of the field names in sCurNames.
            ' if not then we have a field that may need to be added to the view.
            If sCurNames.Exists(CStr(sqlColumn)) = False Then
                DebugPrint("UpdateCubeWithCurrentView: Field " & CStr(sqlColumn) & " is a new field in the view and is being added as a page field.")
                hasNewFields = True
            End If
        Next

        If hasNewFields = True Then
            ' Figure out these page fields, and potentially add, only if there are new fields to add.
            ' Add the columns to the data supporting the cube.

            ' Each entry is the saved cube def of one data field.
            Dim sCurrentCubeDef() As String
            ' total size is the current number of data fields.

            DebugPrint("UpdateCubeWithCurrentView: new view fields need to be added to cube.")
            ' One string is kept per data field. With no data fields the array is empty and the
            ' restore loops do not run.
            ReDim sCurrentCubeDef(m_cube.DataFields.Count - 1)

            ' - Save the Column Information to a temporary array.
            Dim newCubeDef As String
            DebugPrint("UpdateCubeWithCurrentView: save the current data fields in cache.")
            For A = 0 To m_cube.DataFields.Count - 1
                dfn = m_cube.DataFields.Item(A)
                With dfn
                    ' The values are joined with tabs in DFldAttr order so they can be split back
                    ' by index later.
                    newCubeDef = .Name + ControlChars.Tab + .VarName + ControlChars.Tab + CStr(.AggregateFunc) + ControlChars.Tab + CStr(.Calculated) + ControlChars.Tab + .Caption + ControlChars.Tab + CStr(.DataType) + ControlChars.Tab + CStr(.DisplayAs) + ControlChars.Tab + CStr(.GroupFooterVisible) + ControlChars.Tab + .NumberFormat + ControlChars.Tab + CStr(.RankOn) + ControlChars.Tab + CStr(.RankStyle) + ControlChars.Tab + CStr(.SortType) + ControlChars.Tab + CStr(.Visible)
                    sCurrentCubeDef(A) = newCubeDef
                End With
            Next

            ' Once we have saved off this info, we can kill the current data fields and start again.
            DebugPrint("UpdateCubeWithCurrentView: delete the current data fields.")
            ' Every data field is removed so they can be added back after the new page fields.
            For A = m_cube.DataFields.Count - 1 To 0 Step -1
                m_cube.DataFields.Delete(m_cube.DataFields.Item(A).Name)
            Next

            ' Now we can easily add the new page page field.
            ' We make sure that we don't add a column as both a page and col field.
            ' Basically, this code figues out which columns are not currently in the view (sCurNames)
            ' and adds them as page fields (since this is the ideal place).
            Dim sf As DynamiCubeLib.Field

            DebugPrint("UpdateCubeWithCurrentView: add the new page fields.")
            For Each sqlColumn In sColNames
                If sCurNames.Exists(CStr(sqlColumn)) = False Then
                    ' Columns not yet in the cube become page fields and get their type, caption
                    ' and format from MarriageDcubeWithSEQUEL.
                    sf = m_cube.PageFields.Add(CStr(sqlColumn), CStr(sqlColumn), DynamiCubeLib.OrientationConstants.orPage)
                    MarriageDcubeWithSEQUEL(ascobject, sf, CStr(sqlColumn))
                End If
            Next
            ' Now we should add back all of the Data Fields.  Lots of disconsolate code below.

            Dim sColSave() As String
            DebugPrint("UpdateCubeWithCurrentView: add the data fields.")

            ' Non-calculated data fields are added back first and calculated ones in a second
            ' pass. Within each group the original order is kept.
            For D = 0 To UBound(sCurrentCubeDef)
                sColSave = Split(sCurrentCubeDef(D), ControlChars.Tab, , CompareMethod.Binary)
                If CBool(sColSave(DFldAttr.Calculated)) = False Then
                    sf = m_cube.DataFields.Add(sColSave(DFldAttr.Name), sColSave(DFldAttr.VarName), DynamiCubeLib.OrientationConstants.orData)
                    UpdateCubeWithDataField(sf, sColSave)
                End If
            Next
            ' Add the CALCULATED version of the cubedef.
            DebugPrint("UpdateCubeWithCurrentView: add any calculated fields.")

            For D = 0 To UBound(sCurrentCubeDef)
                sColSave = Split(sCurrentCubeDef(D), ControlChars.Tab, , CompareMethod.Binary)
                If CBool(sColSave(DFldAttr.Calculated)) = True Then
                    sf = m_cube.DataFields.Add(sColSave(DFldAttr.Name), sColSave(DFldAttr.VarName), DynamiCubeLib.OrientationConstants.orData)
                    UpdateCubeWithDataField(sf, sColSave)
                End If
            Next


        End If

        Exit Sub

' The error is only logged. Changes already made to the cube stay in place.
UpdateCubeError:
        DebugPrint("UpdateCubeWithCurrentView: ERROR " & Err().Number & " " & Err().Description)

    End Sub
    ''' <summary>
    ''' The name and variable name were already given to DataFields.Add. Here every other saved
    ''' property is converted back from its string.
    ''' </summary>
    Private Sub UpdateCubeWithDataField(ByRef dfn As DynamiCubeLib.Field, ByRef dfo() As String)

        Dim dataField As DynamiCubeLib.Field

        dataField = dfn

        With dataField
            .AggregateFunc = CType(CShort(dfo(DFldAttr.AggregateFunc)), DynamiCubeLib.AggregateFunctions)
            .Calculated = CBool(dfo(DFldAttr.Calculated))
            .Caption = dfo(DFldAttr.Caption)
            .DataType = CShort(dfo(DFldAttr.DataType))
            .DisplayAs = CType(CShort(dfo(DFldAttr.DisplayAs)), DynamiCubeLib.DisplayTypes)
            .GroupFooterVisible = CBool(dfo(DFldAttr.GroupFooterVisible))
            .NumberFormat = dfo(DFldAttr.NumberFormat)
            .RankOn = CShort(dfo(DFldAttr.RankOn))
            .RankStyle = CType(CShort(dfo(DFldAttr.RankStyle)), DynamiCubeLib.RankStyle)
            .SortType = CType(CShort(dfo(DFldAttr.SortType)), DynamiCubeLib.SortType)
            .Visible = CBool(dfo(DFldAttr.Visible))

        End With

    End Sub
    ''' <summary>
    ''' An empty path is ignored. A missing or locked file is only logged.
    ''' </summary>
    Private Sub z_DeleteFile(ByVal sFile As String)

        On Error GoTo DeleteFailed
        If Len(sFile) <= 0 Then Exit Sub
        Kill(sFile)
        DebugPrint(sFile & " was deleted.")
        Exit Sub

DeleteFailed:
        DebugPrint(sFile & " was either not found or could not be deleted.")

    End Sub
    ''' <summary>
    ''' Keeps everything up to and including the last backslash. Example: "data\cube.dbf" gives
    ''' "data\", and a name with no backslash is returned unchanged.
    ''' </summary>
    Private Function z_GetPath(ByVal sFile As String) As String
        Dim I As Short

        I = CShort(InStrRev(sFile, "\"))
        If I > 0 Then
            sFile = Left(sFile, I)
        End If
        Return sFile
    End Function
End Class
