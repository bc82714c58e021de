' Copies part of a cube's grid to the clipboard as delimited text: a block of column heading
' lines, then one line per row with that row's headings followed by its data values. Init stores
' the cube and a helper object, and ExportToClipboard reads both, so Init has to run first. Two
' caption readers give the heading text for a cell and return a single space when the heading
' cannot be read. This keeps the cells on a line aligned. Any error in the export is logged, and
' the wait cursor is put back.
Imports DynamiCubeLib

''' <summary>
''' deprecated. The methods in this class are used internally, but they cannot be
''' called directly by the user. Please, use DynamiCube object instead.
''' </summary>
Friend Class DCubeExports




    Dim m_cube As AxDynamiCubeLib.AxDCube
    Dim m_base As DCubeHelperMethods

    Public Sub Init(ByVal cube As AxDynamiCubeLib.AxDCube)
        m_base = New DCubeHelperMethods
        m_base.Init(cube)
        m_cube = cube

    End Sub

    ''' <summary>
    ''' The heading is first read as a DataItem's Caption. If that cast fails, the heading value
    ''' itself is used. If that also fails, the error is logged and " " is returned.
    ''' </summary>
    Private Function GetColCaption(ByVal iCol As Short, ByVal iDepth As Short) As String
        Try
            GetColCaption = CType(m_cube.ColHeading(iCol, iDepth), DataItem).Caption
        Catch
            Try
                GetColCaption = m_cube.ColHeading(iCol, iDepth)
            Catch e As Exception

                DebugPrint("DCubeExports_GetRowCaption error: Col=" & iCol & " Depth=" & iDepth & " " & e.Message.ToString)
                GetColCaption = " "

            End Try
        End Try

    End Function
    Private Function GetRowCaption(ByVal iRow As Short, ByVal iDepth As Short) As String
        Try
            GetRowCaption = CType(m_cube.RowHeading(iRow, iDepth), DataItem).Caption
        Catch
            Try
                GetRowCaption = m_cube.RowHeading(iRow, iDepth)
            Catch e As Exception
                DebugPrint("DCubeExports_GetRowCaption error: Row=" & iRow & " Depth=" & iDepth & " " & e.Message.ToString)
                GetRowCaption = " "

            End Try
        End Try

    End Function
    Public Sub ExportToClipboard(Optional ByRef delimiter As String = vbTab, Optional ByVal bHeadings As Boolean = True)
        Dim iMaxRowDepth As Short
        Dim i As Short
        Dim j As Short
        Dim iLoopUpperBound As Short
        Dim iFinalRow As Short
        Dim iFinalCol As Short
        Dim iRowFrom As Short
        Dim iColFrom As Short
        Dim sDataLine As String = ""

        Cursor.Current = Cursors.WaitCursor

        On Error GoTo ErrorHandler

        ' When more than one data field is visible, the deepest column heading level holds the
        ' data field names. Those names get their own line after the other heading lines.
        Dim hasMultiDatfields As Boolean = m_base.GetVisibleDataFieldCount() > 1

        '  Determine the maximum depth of any row fields in the cube

        i = 0
        ' The deepest row heading sets how many heading cells start every output line, including
        ' the heading lines.
        While i < m_cube.RowCount
            If m_cube.GetRowDepth(i) > iMaxRowDepth Then
                iMaxRowDepth = m_cube.GetRowDepth(i)
            End If
            i = m_cube.GetNextRow(i)
        End While

        '  Determine the maximum column heading depth of any cols in the cube


        Dim iMaxColDepth As Short = 0
        i = 0
        While i < m_cube.ColCount - 1  ' don't check the extra empty column on the right

            If iMaxColDepth < m_cube.GetColDepth(i) Then
                iMaxColDepth = m_cube.GetColDepth(i)
            End If

            i = m_cube.GetNextCol(i)
        End While
        With m_cube
            If .SelEndCol >= .SelStartCol Then
                iFinalCol = .SelEndCol
                iColFrom = .SelStartCol
            Else
                iFinalCol = .SelStartCol
                iColFrom = .SelEndCol
            End If
            If .SelEndRow >= .SelStartRow Then
                iFinalRow = .SelEndRow
                iRowFrom = .SelStartRow
            Else
                iFinalRow = .SelStartRow
                iRowFrom = .SelEndRow
            End If

            ' A single selected cell looks the same as no selection here, so it also exports the
            ' whole grid.
            If iColFrom = iFinalCol And iRowFrom = iFinalRow Then
                'if no selection is made, we assume everything should be exported.
                iColFrom = 0
                iFinalCol = .ColCount - 1
                iRowFrom = 0
                iFinalRow = .RowCount - 1

            End If
        End With

        If bHeadings Then

            ' The heading loop runs j from 1 to iLoopUpperBound - 1. With one data field and
            ' iMaxColDepth = 2, the bound is 3, so levels 1 and 2 are written. With several data
            ' fields, the bound is 2, so only level 1 is written here and the data field level is
            ' added below.
            If hasMultiDatfields Then
                iLoopUpperBound = iMaxColDepth
            Else
                iLoopUpperBound = iMaxColDepth + 1
            End If
            ' Leading delimiters skip past the row heading cells, so each column caption sits
            ' above its data.
            sDataLine = m_base.GetDelimiters(iMaxRowDepth, delimiter)
            '  Now create the appropriate headings line or lines

            For j = 1 To iLoopUpperBound - 1
                i = iColFrom
                While i <= iFinalCol


                    If hasMultiDatfields Then
                        ' In this mode a column's last level is its data field name, so only
                        ' levels strictly below GetColDepth are column captions. Shorter columns
                        ' get an empty cell.
                        If j < m_cube.GetColDepth(i) Then

                            sDataLine = sDataLine & GetColCaption(i, j) & delimiter
                        Else

                            sDataLine = sDataLine & delimiter
                        End If
                    Else

                        If j <= m_cube.GetColDepth(i) Then
                            sDataLine = sDataLine & GetColCaption(i, j) & delimiter
                        Else
                            sDataLine = sDataLine & delimiter
                        End If

                    End If


                    i = m_cube.GetNextCol(i)

                End While

                ' This cuts one character, which removes the trailing delimiter only when the
                ' delimiter is one character long.
                sDataLine = Left(sDataLine, Len(sDataLine) - 1)
                'do not add a line feed to the last fieldname heading
                If j < iLoopUpperBound - 1 Then
                    sDataLine = sDataLine & vbCrLf & m_base.GetDelimiters(iMaxRowDepth, delimiter)
                End If
            Next

            If hasMultiDatfields Then
                i = iColFrom

                sDataLine = sDataLine & vbCrLf & m_base.GetDelimiters(iMaxRowDepth, delimiter)

                While i <= iFinalCol

                    ' The data field name sits one level below all column field levels.
                    Dim iD As Short = m_cube.ColFields.Count + 1
                    'Do not replace the colcaption with rowcaption under any circumstances.
                    sDataLine = sDataLine & GetColCaption(i, iD) & delimiter
                    i = m_cube.GetNextCol(i)
                End While
                sDataLine = Left(sDataLine, Len(sDataLine) - 1)
            End If

            sDataLine = sDataLine & vbCrLf
        End If

        i = iRowFrom
        While i <= iFinalRow
            For j = 1 To m_cube.GetRowDepth(i)

                ' A row shallower than the deepest one ends its headings with the padding count
                ' iMaxRowDepth - depth + 1. For example, depth 1 of a maximum of 3 passes 3, so
                ' its data still starts in the same column as deeper rows.
                If m_cube.GetRowDepth(i) < iMaxRowDepth And j = m_cube.GetRowDepth(i) Then
                    sDataLine = sDataLine & GetRowCaption(i, j) & m_base.GetDelimiters((iMaxRowDepth - (m_cube.GetRowDepth(i) - 1)), delimiter)
                Else
                    sDataLine = sDataLine & GetRowCaption(i, j) & delimiter
                End If

            Next

            j = iColFrom
            While j <= iFinalCol

                'build the output line for this iCol
                sDataLine = sDataLine & CType(m_cube.DataValue(i, j), String) & delimiter

                j = m_cube.GetNextCol(j)

            End While

            'clip off the last delimiter on the line and add a carraige return/line feed

            sDataLine = Left(sDataLine, Len(sDataLine) - 1)
            i = m_cube.GetNextRow(i)
            sDataLine = sDataLine & vbCrLf
        End While

        ' The clipboard is cleared and then set to the whole text in one step. An error before
        ' this point leaves the clipboard as it was.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(sDataLine)

        Cursor.Current = Cursors.Default

        Exit Sub
' This is reached from any failure after On Error GoTo, including an Init that was never called.
' The error is only logged, and nothing is copied.
ErrorHandler:
        Dim s = "DynamiCubeExports_ExportToCLipBoard error: " & CType(Err.Number, String) & " " & Err.Description
        DebugPrint(s)
        Cursor.Current = Cursors.Default

    End Sub
End Class
