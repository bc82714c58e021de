''' <summary>
''' deprecated. The methods in this class are used internally, but they cannot be
''' called directly by the user. 
''' </summary>
Friend Class DCubeDrillThrough
    ' called when the user has selecte a region in the
    ' cube and wants to create a query of the underlying
    ' data that is in that region. 
    Dim bFilterWarned As Boolean
    ''' <summary>
    ''' The result ORs one parenthesized group per selected cell, where each group ANDs that cell's
    ''' row and column heading conditions. It then ANDs a list of visible items for each field that
    ''' has hidden items. Because of Resume Next, a failing step is skipped and the filter is still
    ''' returned.
    ''' </summary>
    Public Function DataFilter(ByRef dc As AxDynamiCubeLib.AxDCube) As String
        ' returns a string that can be used as a datafilter
        On Error Resume Next ' don't allow errors in this helper function to cause the user's app any trouble
        Dim i, j, k As Integer
        Dim Filter As String = "" 'All filters 
        Dim RowFilter As String   ' filters corresponding to a given col/row intersection
        Dim ColFilter As String
        Dim SubFilter As String
        Dim zeroDepth, RowDepth, ColDepth, DataItemsAdded As Integer
        Dim fld As DynamiCubeLib.Field
        Dim dt As DynamiCubeLib.DataItem
        Dim sDataTag As String

        ' With more than one data field, the innermost column level names a data field, not a
        ' field value, so it is left out of the column conditions.
        If dc.DataFields.Count > 1 Then ' is this cube displaying more than one data field
            zeroDepth = 1
        End If

        ' After sorting, iHigh holds the smaller row index and iLow the larger; the same holds for
        ' kHigh and kLow.
        Dim iHigh As Integer = dc.SelStartRow, iLow As Integer = dc.SelEndRow
        SortSelection(iHigh, iLow)
        Dim kHigh As Integer = dc.SelStartCol, kLow As Integer = dc.SelEndCol
        SortSelection(kHigh, kLow)
        i = iHigh
        While i <= iLow

            RowFilter = ""


            RowDepth = dc.GetRowDepth(i)

            For j = 1 To RowDepth
                ' A heading whose caption equals its field's group footer caption adds no
                ' condition for that level.
                If GetFieldWithPosition(j - 1, dc.RowFields).GroupFooterCaption <> dc.RowHeading(i, j).caption Then


                    ' If the field lookup or the comparison above raised an error, this level is
                    ' skipped.
                    If Err.Number = 0 Then
                        fld = GetFieldWithPosition(j - 1, dc.RowFields)
                        sDataTag = dc.RowHeading(i, j).Name

                        ' A blank item name matches both NULL and the empty value.
                        If Len(Trim(sDataTag)) = 0 Then
                            SubFilter = "(" & _
                               Brackets((fld.Name)) & " IS NULL OR " & _
                               Brackets((fld.Name)) & " = " & DataValue(fld.DataType, sDataTag) & ")"
                        Else
                            SubFilter = _
                               Brackets((fld.Name)) & " = " & DataValue(fld.DataType, sDataTag)
                        End If
                        AddFilterAND(RowFilter, SubFilter)
                    End If


                End If
            Next

            j = kHigh
            While j <= kLow
                ColFilter = ""
                ' For example, a column of depth 3 with two data fields yields conditions for
                ' levels 1 and 2 only.
                ColDepth = dc.GetColDepth(j) - zeroDepth
                For k = 1 To ColDepth
                    If GetFieldWithPosition(k - 1, dc.ColFields).GroupFooterCaption <> dc.ColHeading(j, k).caption Then


                        If Err.Number = 0 Then
                            fld = GetFieldWithPosition(k - 1, dc.ColFields)
                            sDataTag = dc.ColHeading(j, k).Name
                            If Len(Trim(sDataTag)) = 0 Then
                                SubFilter = "(" & _
                                   Brackets((fld.Name)) & " IS NULL OR " & _
                                   Brackets((fld.Name)) & " = " & DataValue(fld.DataType, sDataTag) & ")"
                            Else
                                SubFilter = _
                                   Brackets((fld.Name)) & " = " & DataValue(fld.DataType, sDataTag)
                            End If
                            AddFilterAND(ColFilter, SubFilter)

                        End If


                    End If
                Next

                ' Each cell adds one OR group; a cell with no conditions adds nothing.
                AddFilterOR(Filter, RowFilter, ColFilter)
                DataItemsAdded = DataItemsAdded + 1
                j = dc.GetNextCol(j)
            End While

            i = dc.GetNextRow(i)

        End While


        ' A field whose items are all visible adds nothing. A field with any hidden item adds an
        ' OR list of its visible items.
        For Each fld In dc.Fields
            Dim DataItemAdded As Integer = 0
            Dim DataItemFilter As String = ""

            For Each dt In fld.DataItems
                If dt.Visible Then

                    DataItemAdded = DataItemAdded + 1


                    AddFilterIN(DataItemFilter, Brackets(fld.Name), DataValue(fld.DataType, dt.Name))
                End If
            Next
            If fld.DataItems.Count <> DataItemAdded Then

                ' at least one data item element is hidden. Do not send.
                ' make sure everything up to this point is properly parenthesized.
                If DataItemsAdded > 1 Then
                    ' add brackets around this before adding additional filter elements.
                    Filter = "(" & Filter & ")"
                    ' Resetting the count means the cell groups are wrapped in parentheses at most
                    ' once.
                    DataItemsAdded = 0
                End If
                ' When the result would pass 32700 characters, this field's condition is logged
                ' and dropped. The filter then returns more records rather than failing.
                If Len(Filter) + Len(DataItemFilter) + 3 > 32700 Then
                    Dim s As String = "DynamicubeDrillThrough_DataFilter is ignoring filter for " & fld.Name & ": " & Left(DataItemFilter, 128) & "..."
                    DebugPrint(s)
                Else
                    AddFilterAND(Filter, "(" & DataItemFilter & ")")
                End If
            End If
        Next

        fld = Nothing
        dt = Nothing
        DataFilter = Filter
        Exit Function


Err:
        'shouldn't get here. Clear the error and abort the filter.
        Dim z As String = "DynamicubeDrillThrough_DataFilter Error: " & CType(Err.Number, String) & " " & Err.Description
        DebugPrint(z)
        Exit Function

    End Function

    Private Function GetFieldWithPosition(ByVal depth As Integer, ByRef Fields As DynamiCubeLib.Fields) As DynamiCubeLib.Field
        On Error Resume Next 'Clear the error and assume zero if this doesn't work.
        GetFieldWithPosition = Nothing
        Dim j As Integer
        For j = 0 To Fields.Count - 1
            If depth = Fields.Item(j).Position Then
                GetFieldWithPosition = Fields.Item(j)
                Exit For
            End If
        Next

    End Function
    Private Sub AddFilterAND(ByRef Filter As String, ByVal SubFilter As String)
        On Error Resume Next ' no need to check for error. Just do the best we can
        If Filter = "" Then
            Filter = SubFilter
        Else
            Filter = Filter & " AND " & SubFilter
        End If
    End Sub
    Private Sub AddFilterOR(ByRef Filter As String, ByVal RowFilter As String, ByVal ColumnFilter As String)
        ' all the ColumnFilters get ANDs filter by filter.
        ' then the whole filter gets added to the cumulative filter with an AND
        On Error Resume Next ' no need to check for error. Just do the best we can

        Dim CumulativeFilter As String

        If RowFilter <> "" Then CumulativeFilter = RowFilter
        If ColumnFilter <> "" Then
            If CumulativeFilter = "" Then
                CumulativeFilter = ColumnFilter
            Else
                CumulativeFilter = CumulativeFilter & " AND " & ColumnFilter
            End If
        End If
        If CumulativeFilter <> "" Then
            If Filter = "" Then
                Filter = "(" & CumulativeFilter & ")"
            Else
                Filter = Filter & " OR (" & CumulativeFilter & ")"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Once the list is near 32600 characters, later values are dropped. The warning is logged only
    ''' once for the life of this object, because bFilterWarned is never reset.
    ''' </summary>
    Private Sub AddFilterIN(ByRef NewFilter As String, ByVal FieldName As String, ByVal FieldValue As String)
        '  adds a new entry to the IN list that has been built up
        'so far. The SQL query text has a 32K limitation, so simple truncate
        'the filter if it is about to exceed this limit
        On Error Resume Next ' no need to check for error. Just do the best we can
        Dim s = FieldName & " = " & FieldValue
        ' DataValue returns "''" for a blank type 1 item, so such items also match NULL.
        If FieldValue = "''" Then
            ' add a test for a null value
            s = "(" & FieldName & " IS NULL OR " & s & ")"
        End If
        If NewFilter = "" Then
            NewFilter = s
        ElseIf Len(NewFilter) + Len(FieldValue) < 32600 Then
            NewFilter = NewFilter & " OR " & s
        Else
            If bFilterWarned = False Then
                Dim ss As String = "DCubeDrillThrough_AddFilterIN is ignoring values starting with: " & FieldValue & _
                ". Filter length is " & Len(NewFilter)
                DebugPrint(ss)
                bFilterWarned = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Names that already start with "[" or end with "]", and expressions containing "datepart",
    ''' are returned unchanged.
    ''' </summary>
    Private Function Brackets(ByVal Value As String) As String
        On Error Resume Next 'Clear the error in the unlikely event that dates are handling differently on a different machine
        If Left(Value, 1) = "[" Or Right(Value, 1) = "]" Then
            Brackets = Value
        ElseIf InStr(Value, "datepart") > 0 Then ' don't bracket a date grouping
            Brackets = Value
        Else
            Brackets = "[" & Value & "]"
        End If

    End Function


    ''' <summary>
    ''' Quoted values have single quotes doubled, for example O'Neil becomes 'O''Neil'. Types 2 and
    ''' 5 are inserted as-is, and type 101 has commas replaced by dots, so 3,5 becomes 3.5.
    ''' </summary>
    Private Function DataValue(ByVal DataType As Integer, ByVal ItemValue As String) As String
        On Error Resume Next 'Clear the error in the unlikely event that dates are handling differently on a different machine
        Select Case DataType
            Case 1
                DataValue = "'" & Replace(ItemValue, "'", "''") & "'"
                If Len(Trim(ItemValue)) = 0 Then
                    'dlr prevents wild characters or empty strings from being treated as wild cards.
                    DataValue = "''"
                End If
            Case 2, 5
                DataValue = ItemValue
            Case 9
                DataValue = "'" & Replace(ItemValue, "'", "''") & "'"
            Case 101
                DataValue = Replace$(ItemValue, ",", ".") & ""
            Case Else
                DataValue = "'" & Replace(ItemValue, "'", "''") & "'"
        End Select


    End Function
    ''' <summary>
    ''' Afterwards FromPoint &lt;= ToPoint. Equal values are left as they are.
    ''' </summary>
    Private Sub SortSelection(ByRef FromPoint As Integer, ByRef ToPoint As Integer)
        ' required becuase cell regions can be selected in either
        ' top to bottom or bottom to top order
        On Error Resume Next 'Clear the error if an argument is null
        If ToPoint < FromPoint Then
            Dim iSwap As Integer
            iSwap = ToPoint
            ToPoint = FromPoint
            FromPoint = iSwap
        End If


    End Sub
End Class
