' Writes a viewer's state into an INI-style definition file, supports drill-down from graph
' windows, and copies grid cells to the clipboard. CreateGALRINOR writes sections through
' WritePrivateProfileString: a "Data" section for the view's object path, position and display
' flags, a "Function" section, one section per graph window held in GraphList, and optionally a
' "Variables" section. DeleteAGraph and drill serve graph windows through IGraphDataSource;
' DeleteAGraph keeps GraphList and GraphCnt in step. drillTo splits a tab-separated drill target,
' resolves each named variable to a quoted or unformatted value, and passes the target object to
' ParseParameters. EditCopy builds tab-separated, CRLF-ended rows from grid cells for CopyToClip.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements IRegroupGrid, IFrmViewer, IGraphDataSource

    ''' <summary>
    ''' Saves this viewer into strFile. saveVars adds the variable values, objectNumber suffixes
    ''' every section name, and a non-empty loc replaces the computed window bounds.
    ''' </summary>
    Public Sub CreateGALRINOR(ByRef strFile As String, ByRef saveVars As Boolean, Optional ByRef objectNumber As Short = 0, Optional ByVal loc As String = "")
        Dim tmpName As String
        Dim tmpLoc As String
        ' UPGRADE_NOTE: i was upgraded to i_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim i_Renamed As Short
        Dim tmpObjectName As String
        Dim tmpGrapher As frmGrapher
        Dim tmpObjLibrary As String
        Dim k As Integer
        Dim sql1 As String
        Dim tmpobject As String
        Dim tmpVar As SEQUELvariable
        sql1 = ""

        tmpobject = ""
        ' With objectNumber 0 the suffix is empty, so the sections are "Data", "Function" and
        ' "Variables". With 3 they become "Data3", "Function3" and "Variables3", and graph
        ' sections become "Graph1_3", "Graph2_3" and so on.
        If (objectNumber > 0) Then
            tmpobject = Trim(CStr(objectNumber))
        End If

        tmpObjLibrary = ""
        ' In a classic dashboard with an application name set, the View key records the
        ' application library and name instead of the object's. System "S", library "L" and name
        ' "N" give "S/L/N".
        If (inClassicDashboard And (tmpViewObj.appName <> vbNullString)) Then
            tmpObjLibrary = tmpViewObj.AppLibrary
            tmpObjectName = tmpViewObj.appName
        Else
            tmpObjLibrary = tmpViewObj.ObjectLibrary
            tmpObjectName = tmpViewObj.ObjectName
        End If
        WritePrivateProfileString("Data" & tmpobject, "View", tmpViewObj.ObjectSystem & "/" & tmpObjLibrary & "/" & tmpObjectName, strFile)
        ' The repository file is recorded only in repository mode.
        If (ActiveConnections.Mode = SEQUELconnections.enum_mode.repository) Then
            WritePrivateProfileString("Data" & tmpobject, "RepositoryFile", ascobject.RepositoryFileGalrinor, strFile)
        End If
        ' A maximized window writes "0,0,0,0". Otherwise the form bounds are multiplied by 15, so
        ' Left 100 becomes "1500,…", unless loc is given. A data view hidden in the dashboard
        ' overrides all three with HiddenDataViewPosition.
        If (Me.WindowState = FormWindowState.Maximized) Then
            tmpLoc = "0,0,0,0"
        ElseIf (loc = "") Then
            tmpLoc = 15 * Me.Left & "," & 15 * Me.Top & "," & 15 * Me.Width & "," & 15 * Me.Height
        Else
            tmpLoc = loc
        End If
        If (mvarHideDataViewInDashboard) Then
            tmpLoc = HiddenDataViewPosition
        End If
        WritePrivateProfileString("Data" & tmpobject, "Location", tmpLoc, strFile)
        If (Me.inClassicDashboard) Then
            Me.tmpClassicDashboard.saveWindowOrder(Me.Handle.ToInt32, "Data" & tmpobject, strFile, True)
        End If
        ' Sort is written only when Sorting is non-empty, and RefreshRate only when
        ' autoRefreshRate is positive.
        If (Len(Me.Sorting) > 0) Then
            WritePrivateProfileString("Data" & tmpobject, "Sort", Me.Sorting, strFile)
        End If
        If (Me.autoRefreshRate > 0) Then
            tmpLoc = CStr(Me.autoRefreshRate)
            WritePrivateProfileString("Data" & tmpobject, "RefreshRate", tmpLoc, strFile)
        End If

        ' Hidden is "N" only when the form is visible and not hidden in the dashboard. Every other
        ' case writes "Y".
        If (Me.Visible And Not mvarHideDataViewInDashboard) Then
            WritePrivateProfileString("Data" & tmpobject, "Hidden", "N", strFile)
        Else
            WritePrivateProfileString("Data" & tmpobject, "Hidden", "Y", strFile)
        End If
        If (Me.ToolbarShown) Then
            WritePrivateProfileString("Data" & tmpobject, "ShowToolbar", "Y", strFile)
        Else
            WritePrivateProfileString("Data" & tmpobject, "ShowToolbar", "N", strFile)
        End If
        If Me.BorderShown Then
            WritePrivateProfileString("Data" & tmpobject, "ShowBorder", "Y", strFile)
        Else
            WritePrivateProfileString("Data" & tmpobject, "ShowBorder", "N", strFile)
        End If

        WritePrivateProfileString("Function" & tmpobject, "Option", "VIEW", strFile)
        sql1 = ""
        ' QuietMode maps msgLevel 0 to "N", 1 to "1" and 2 to "2". Any other level writes "Y".
        Select Case msgLevel
            Case 0 '  vbmsgNone (TRUE OR FALSE)
                sql1 = "N"
            Case 1 '  vbmsgStrms
                sql1 = "1"
            Case 2 '  vbmsgDiags
                sql1 = "2"
            Case Else
                sql1 = "Y"
        End Select
        WritePrivateProfileString("Function" & tmpobject, "QuietMode", sql1, strFile)
        ' Each graph window gets its own section named by its one-based position in GraphList. The
        ' graph control is pointed at this file and section name before the section's keys are
        ' written.
        For i_Renamed = 0 To GraphCnt - 1 Step 1

            tmpGrapher = GraphList(i_Renamed)
            tmpGrapher.Graph1.GraphFile = strFile
            tmpName = "Graph" & i_Renamed + 1
            If Len(tmpobject) > 0 Then
                tmpName = tmpName & "_" & tmpobject
            End If

            tmpGrapher.Graph1.GraphName = tmpName
            tmpGrapher.Graph1.DrawMode = 10 ' Element Options

            ' Overlay values for points 1 to NumPoints are joined with "~" and no leading
            ' separator. Three points a, b and c give "a~b~c".
            If CInt(tmpGrapher.Graph1.OverlayGraph) > 0 Then
                tmpLoc = ""
                For k = 1 To tmpGrapher.Graph1.NumPoints
                    If Len(tmpLoc) > 0 Then
                        tmpLoc = tmpLoc & "~"
                    End If
                    tmpLoc = tmpLoc & tmpGrapher.Graph1.OverlayExtraData(k)
                Next k
                WritePrivateProfileString(tmpName, "OverlayData", tmpLoc, strFile)
            End If
            tmpLoc = tmpGrapher.Graph1.ExtraData
            WritePrivateProfileString(tmpName, "ExtraData", tmpLoc, strFile)

            ' A checked item converts to -1 and Abs makes it 1. An unchecked item gives 0.
            tmpLoc = CStr(System.Math.Abs(CInt(tmpGrapher.miSeriesRow.Checked)))
            WritePrivateProfileString(tmpName, "RowOrder", tmpLoc, strFile)

            ' Save the Graph Location
            If Me.WindowState = FormWindowState.Maximized Then
                tmpLoc = "0,0,0,0"
            ElseIf (Me.inClassicDashboard) Then
                ' Inside a classic dashboard the graph's location comes from the dashboard, not
                ' from the graph form's own bounds.
                tmpLoc = Me.tmpClassicDashboard.getWindowLocation(tmpGrapher.Handle.ToInt32)
            Else
                tmpLoc = 15 * tmpGrapher.Left & "," & 15 * tmpGrapher.Top & "," & 15 * tmpGrapher.Width & "," & 15 * tmpGrapher.Height
            End If
            WritePrivateProfileString(tmpName, "Location", tmpLoc, strFile)
            If (Me.inClassicDashboard) Then
                Me.tmpClassicDashboard.saveWindowOrder(tmpGrapher.Handle.ToInt32, tmpName, strFile, True)
            End If
            ' Save the Selection Info
            tmpLoc = tmpGrapher.DataSourceRangeString
            WritePrivateProfileString(tmpName, "Selection", tmpLoc, strFile)

            ' save option for use saved legends and labels
            If tmpGrapher.useSavedLegends Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            WritePrivateProfileString(tmpName, "UseSavedLegends", tmpLoc, strFile)
            If tmpGrapher.useSavedLabels Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            WritePrivateProfileString(tmpName, "UseSavedLabels", tmpLoc, strFile)
            If tmpGrapher.useSavedTitle Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            WritePrivateProfileString(tmpName, "UseSavedTitle", tmpLoc, strFile)
            ' This key is written only as "Y", and only for a 3D pie graph with the option on.
            ' Otherwise no key is written.
            If tmpGrapher.PieLabelWithLegend And tmpGrapher.Graph1.GraphType = GraphsLib.GraphTypeConstants.gphPie3D Then
                tmpLoc = "Y"
                WritePrivateProfileString(tmpName, "PieLabelWithLegend", tmpLoc, strFile)
            End If

            If (tmpGrapher.ToolbarShown) Then
                WritePrivateProfileString(tmpName, "ShowToolbar", "Y", strFile)
            Else
                WritePrivateProfileString(tmpName, "ShowToolbar", "N", strFile)
            End If
            If (tmpGrapher.BorderShown) Then
                WritePrivateProfileString(tmpName, "ShowBorder", "Y", strFile)
            Else
                WritePrivateProfileString(tmpName, "ShowBorder", "N", strFile)
            End If
        Next i_Renamed

        sql1 = ""
        If (saveVars) Then
            For Each tmpVar In tmpViewObj.SEQUELvariables
                sql1 = tmpVar.VariableValue
                ' Values that begin with a double or single quote are wrapped in an extra pair of
                ' double quotes, so a reader that strips one surrounding pair gets the value back
                ' intact. Appending a space before taking the first character keeps an empty value
                ' from failing the test.
                If VB.Left(sql1 & " ", 1) = ControlChars.Quote Or VB.Left(sql1 & " ", 1) = "'" Then
                    sql1 = ControlChars.Quote & sql1 & ControlChars.Quote
                End If
                ' The key drops the first character of the variable name, so "&REGION" is saved as
                ' "REGION".
                WritePrivateProfileString("Variables" & tmpobject, Mid(tmpVar.VariableName, 2), sql1, strFile)
            Next tmpVar
        End If
    End Sub

    ''' <summary>
    ''' Removes gph by reference and closes the gap in GraphList. gph must be among the first
    ''' GraphCnt entries, because the search loop has no other stop. Removing index 0 from [A,B,C]
    ''' leaves [B,C,Nothing] with GraphCnt 2.
    ''' </summary>
    Public Sub DeleteAGraph(ByRef gph As frmGrapher) Implements IGraphDataSource.DeleteAGraph
        Dim itemp As Short
        itemp = 0
        Do Until GraphList(itemp) Is gph
            itemp = itemp + 1
        Loop
        ' When the removed entry is the last one, this loop does not run and only that slot is
        ' cleared.
        Do Until itemp >= GraphCnt - 1
            GraphList(itemp) = GraphList(itemp + 1)
            itemp = itemp + 1
        Loop
        GraphList(itemp) = Nothing
        GraphCnt = GraphCnt - 1
    End Sub


    ''' <summary>
    ''' Makes intSelRow the grid's current row, then rebuilds the graph's popup from the viewer's
    ''' row popup. Separators are recreated, other items are copied by text and tag, and items whose
    ''' text is "bogus" are skipped.
    ''' </summary>
    Public Sub drill(ByRef frm As frmGrapher, ByRef intSelRow As Integer) Implements IGraphDataSource.drill
        grdView.Row = intSelRow
        frm.popupOptions.Items.Clear()
        Dim mi As ToolStripItem
        For Each mi In Me.popupRow.Items
            If mi.GetType.Name = "ToolStripSeparator" Then
                frm.popupOptions.Items.Add(New ToolStripSeparator)
            ElseIf mi.Text <> "bogus" Then
                frm.popupOptions.Items.Add(mi.Text).Tag = mi.Tag
            End If
        Next
    End Sub

    ''' <summary>
    ''' drillToData holds tab-separated fields: the target object, its library, a comma-separated
    ''' list of variable names, and an optional group name. Each name is matched to a value, and the
    ''' target is then run through ParseParameters.
    ''' </summary>
    Private Sub drillTo(ByRef drillToData As String)
        DebugPrint("frmViewer_drillTo: " & drillToData)
        Dim tmparr As Object 'array
        Dim var As SEQUELcolumn
        Dim tmpVar As SEQUELvariable
        Dim tmpobject As String
        Dim syslib As String
        Dim grpnm As String
        Dim varnms As Object 'array
        Dim tmps As String
        Dim varcnt As Short
        Dim j As Short

        tmpobject = ""
        syslib = ""
        grpnm = ""
        tmps = ""

        Try
            tmparr = Split(drillToData, vbTab)
            tmpobject = tmparr(0)
            syslib = tmparr(1)
            varnms = Split(tmparr(2), ",")
            ' A missing fourth field throws here and is ignored, so grpnm stays empty.
            Try
                grpnm = tmparr(3)
            Catch ex As Exception
                'do nothing
            End Try
            varcnt = UBound(varnms)
            ' Slot 0 of both arrays is unused, and names and values are stored at j+1.
            ' "REGION,&YEAR" gives varcnt 1, arrays sized 0 to 2, and names "&REGION" and "&YEAR".
            ReDim arrPassedVars(varcnt + 1)
            ReDim arrpassedVals(varcnt + 1)
            runOption(-1)
            For j = 0 To varcnt
                If VB.Left(varnms(j), 1) <> "&" Then
                    arrPassedVars(j + 1) = "&" & varnms(j)
                Else
                    arrPassedVars(j + 1) = varnms(j)
                End If

                ' Column names are compared without the leading "&", ignoring case. Column types
                ' not handled below pass their value unchanged.
                For Each var In tmpViewObj.SEQUELcolumns
                    If StrComp(var.ColumnName, Mid(arrPassedVars(j + 1), 2), CompareMethod.Text) = 0 Then
                        tmps = var.ColumnValue
                        Select Case var.ColumnType
                            ' Character values are right-trimmed, an empty value becomes a single
                            ' space, and the result goes through QuoteDouble. It is then
                            ' single-quoted unless the group is SQLSCRIPTP or SQLSCRVP, so "EAST
                            ' " becomes 'EAST'.
                            Case SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR, SEQUELcolumn.ColumnDataTypes.COLUMN_VCHAR
                                tmps = RTrim(tmps)
                                If tmps = vbNullString Then
                                    tmps = " "
                                End If
                                QuoteDouble(tmps)
                                If grpnm <> "SQLSCRIPTP" And grpnm <> "SQLSCRVP" Then
                                    tmps = "'" & tmps & "'"
                                End If
                            ' Column types below COLUMN_CHAR are numeric and are passed
                            ' unformatted.
                            Case Is < SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR
                                tmps = unformatNumericVal(tmps)
                        End Select

                        arrpassedVals(j + 1) = tmps
                        Exit For
                    End If
                Next var

                'Not a column name set value to variable value (End User Defined Variable)
                If arrpassedVals(j + 1) = vbNullString Then
                    ' When no column matched, the full "&" name is looked up among the view
                    ' variables. String, date and time values get the same trimming and quoting as
                    ' character columns, and numbers are unformatted.
                    For Each tmpVar In tmpViewObj.SEQUELvariables
                        If StrComp(tmpVar.VariableName, arrPassedVars(j + 1), CompareMethod.Text) = 0 Then
                            tmps = tmpVar.VariableValue
                            Select Case tmpVar.VariableType
                                Case SEQUELvariable.ValidVariableTypes.Qstring, SEQUELvariable.ValidVariableTypes.DateVar, SEQUELvariable.ValidVariableTypes.Time
                                    tmps = RTrim(tmps)
                                    If tmps = vbNullString Then tmps = " "
                                    QuoteDouble(tmps)
                                    If grpnm <> "SQLSCRIPTP" And grpnm <> "SQLSCRVP" Then
                                        tmps = "'" & tmps & "'"
                                    End If
                                Case SEQUELvariable.ValidVariableTypes.Number
                                    tmps = unformatNumericVal(tmps)
                            End Select
                            arrpassedVals(j + 1) = tmps
                            Exit For
                        End If
                    Next tmpVar
                End If
            Next j
            ' The target path joins the current object system with the library and object from the
            ' drill data, in the form system/library/object.
            ParseParameters.ParseParms(tmpViewObj.ObjectSystem & "/" & syslib & "/" & tmpobject, False, tmpViewObj, False, 0, Nothing, Nothing)
        Catch ex As Exception
            ' Failures, such as fewer than three fields, are only logged, and the drill is
            ' abandoned.
            tmps = "frmViewer_drillTo error: " & Err.Number.ToString & " " & Err.Description
            DebugPrint(tmps)
        End Try
    End Sub

    ''' <summary>
    ''' Copies cells as tab-separated lines ending in CRLF. When the main grid is visible, only its
    ''' first selection range is copied, and nothing is copied with no selection. Otherwise the
    ''' whole single-row grid is copied.
    ''' </summary>
    Private Sub EditCopy()
        Dim i As Integer
        Dim tmpDstring As String
        Dim ll As Integer
        Dim tmpline As String
        Dim lCol As Short, rCol As Short
        Dim tRow As Integer, bRow As Integer

        tmpDstring = ""
        tmpline = ""
        Try

            'In the Grid 
            If (grdView.Visible) Then

                ll = grdView.Selection.Ranges.Count
                'If there is a selection in progress copy just that range only
                If (ll > 0) Then

                    With grdView.Selection.Ranges(1)
                        ' Bounds are clamped. The left column is at least 1, so column 0 is left
                        ' out. A right column of 0 or less means the last column, the top row is
                        ' at least 1, and a bottom row of -1 means the last row.
                        lCol = CShort(.LeftCol)
                        If lCol <= 0 Then lCol = 1
                        rCol = CShort(.RightCol)
                        If rCol <= 0 Then rCol = grdView.ColCount - 1
                        tRow = .TopRow 'included
                        If tRow <= 0 Then tRow = 1
                        bRow = .BottomRow
                        If bRow = -1 Then bRow = grdView.RowCount - 1
                    End With

                    For ll = tRow To bRow
                        ' Only data rows are copied, so other row types in the range are skipped.
                        If grdView.Rows.At((ll)).Type = MidaVan.sgRowType.sgRowData Then
                            tmpline = vbNullString
                            For i = lCol To rCol
                                tmpline = tmpline & grdView.CellAt((ll), i).Text & vbTab
                            Next i
                            ' Each cell is followed by a tab, so the final tab is trimmed. Cells
                            ' "A" and "B" give "A" tab "B" and then CRLF.
                            tmpline = VB.Left(tmpline, Len(tmpline) - 1)
                            tmpDstring = tmpDstring & tmpline & vbCrLf
                        End If
                    Next ll
                    CopyToClip((tmpDstring))
                End If
                'In the Row 
            Else
                With Me.grdRow
                    .Selection.Ranges.RemoveAll()
                    ' The whole grid is selected first so the range can be read back for bounds.
                    ' Here the left column and top row may be 0.
                    .Selection.Ranges.Add(MidaVan.sgRangeType.sgRangeTypeRowRange, 0, 0, .ColCount - 1, .RowCount - 1)
                    With .Selection.Ranges(1)
                        lCol = CShort(.LeftCol)
                        If lCol <= 0 Then lCol = 0
                        rCol = CShort(.RightCol)
                        ' The right column and bottom row fall back to the counts of grdRow.
                        If rCol <= 0 Then rCol = grdRow.ColCount - 1
                        tRow = .TopRow 'included
                        If tRow < 0 Then tRow = 0
                        bRow = .BottomRow
                        If bRow = -1 Then bRow = grdRow.RowCount - 1

                    End With
                    For ll = tRow To bRow
                        If grdRow.Rows.At((ll)).Type = MidaVan.sgRowType.sgRowData Then
                            tmpline = vbNullString
                            For i = lCol To rCol
                                tmpline = tmpline & .CellAt((ll), i).Text & vbTab
                            Next i
                            tmpline = VB.Left(tmpline, Len(tmpline) - 1)
                            tmpDstring = tmpDstring & tmpline & vbCrLf
                        End If
                    Next ll
                    CopyToClip((tmpDstring))
                    ' The temporary selection is cleared and the grid redrawn, so the user does
                    ' not see the full-grid selection left behind.
                    .Selection.Ranges.RemoveAll()
                    .Redraw()
                End With
            End If
        Catch ex As Exception
            DebugPrint("frmViewer_EditCopy error: " & ex.ToString)
        End Try
    End Sub
End Class
