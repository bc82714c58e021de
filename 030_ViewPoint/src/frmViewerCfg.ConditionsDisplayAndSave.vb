' Loads, shows and saves conditional formatting markers for the viewer grid's columns through a
' two-level tree. Top-level nodes are columns, and their children are conditions whose Tag is the
' key into m_ViewMarkers. ColCondLoad rebuilds the tree and that collection from the grid's cell
' style conditions, then calls ColCondDisplay. ColCondDisplay fills the form from the selected
' marker (edit mode) or from the column's own style (new mode), and records the current field and
' its data type. ColCondSave checks the form against that recorded type, then adds a marker and
' node or replaces or updates the selected one; throughout, operator combo index plus 2 gives the
' stored operator code, and alignment index plus 1 gives the stored alignment.
Option Strict Off
Option Explicit On

Partial Friend Class frmViewerCfg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the editing controls for the selected tree node. cmdSave.Tag becomes "E" for an
    ''' existing marker and "N" for a column node. cboCondOp and both value boxes keep their loaded
    ''' values in Tag, so ColCondSave can tell whether the condition itself changed.
    ''' </summary>
    Private Sub ColCondDisplay()
        ' Held True while the controls are being filled and set back to False at the end.
        mbInitColCond = True
        Dim dmark As cViewMarker
        Dim styName, Col As String
        ' MOD 1/20/04 SEQ-76 problem with custom fonts in view markers
        Dim FontStyle As System.Drawing.FontStyle
        ' END 1/20/04
        Dim i, h As Short
        Dim nod As System.Windows.Forms.TreeNode
        Dim vm As cViewMarker
        dmark = GetCurrentDataMarker()
        If Not dmark Is Nothing Then
            ' Editing an existing view marker
            vm = dmark
            Col = vm.CondField
            styName = vm.CondStyle
            lblCondField.Text = vm.CondField

            nod = tvMarkers.SelectedNode
            If nod IsNot Nothing Then
                If nod.Parent IsNot Nothing Then
                    ' A marker node's parent is its column node, so the label shows the column
                    ' caption rather than the stored field key.
                    lblCondField.Text = nod.Parent.Text
                Else
                    lblCondField.Text = dmark.CondField
                End If
            End If


            Frame1.Text = "Edit View Marker"
            ' Setup condition operator
            For i = 0 To cboCondOp.Items.Count - 1
                ' Combo entries start at operator code 2: index 0 means code 2, so a marker with
                ' code 5 selects index 3.
                If i + 2 = dmark.CondOp Then
                    cboCondOp.SelectedIndex = i
                    Exit For
                End If
            Next
            cboCondOp.Tag = dmark.CondOp
            txtCondVal1.Text = vm.CondVal1
            txtCondVal1.Tag = vm.CondVal1
            txtCondVal2.Text = vm.CondVal2
            txtCondVal2.Tag = vm.CondVal2
            cmdSave.Tag = "E"
            cmdDelete.Enabled = True
            cmdDMBackColor.BackColor = toNetColor(vm.CondBackColor)
            cmdDMForeColor.BackColor = toNetColor(vm.CondForeColor)

            ' MOD 1/20/04 SEQ-76 problem with custom fonts in view markers
            FontStyle = New System.Drawing.FontStyle
            ' The style starts with no flags. Bold is assigned, and italic and underline are OR-ed
            ' on, so all three can combine.
            If vm.CondFontBold Then
                FontStyle = System.Drawing.FontStyle.Bold
            End If
            If vm.CondFontItal Then
                FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
            End If
            If vm.CondFontUnln Then
                FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
            End If
            lblCondFont.Font = New System.Drawing.Font(vm.CondFontName, CSng(vm.CondFontSize), FontStyle)
            lblCondFont.Text = vm.CondFontName & ", " & vm.CondFontSize
            ' END 1/20/04

            picSizer.Font = lblCondFont.Font


            ' The label height follows the font. A measured height of 320 gives h = 400, which is
            ' above 340, so Height = 400 / 15, rounded to 27. Smaller fonts keep the fixed height
            ' 23.
            h = TextHeight(picSizer, "W") * 1.25
            If h > 340 Then
                lblCondFont.Height = h / 15
            Else
                lblCondFont.Height = 23
            End If

            ' Stored alignment 0 falls back to the column type: Boolean columns show Left and all
            ' others Right. Values 1 to 9 fall into left, center and right groups of three.
            ' ColCondSave stores index + 1, so Center (index 1) is saved as 2 and comes back as
            ' index 1.
            Select Case vm.CondAlign
                Case 0 ' Default alignment
                    Select Case myFrmViewer.grdView.Columns(Col).DataType
                        Case MidaVan.sgDataType.sgBoolean
                            cboAlignment.SelectedIndex = 0
                        Case Else
                            cboAlignment.SelectedIndex = 2
                    End Select
                Case 1, 4, 7 : cboAlignment.SelectedIndex = 0 ' Left
                Case 2, 5, 8 : cboAlignment.SelectedIndex = 1 ' Center
                Case 3, 6, 9 : cboAlignment.SelectedIndex = 2 ' Right
            End Select

            vm = Nothing
        Else
            ' Creating an new view marker
            Try
                ' With no node selected this line throws. The Catch below logs it, and the form
                ' keeps its earlier contents because ClearViewMarkerForm has not run yet.
                Col = tvMarkers.SelectedNode.Name
                styName = myFrmViewer.grdView.Columns(Col).Style.Name
                Frame1.Text = "New View Marker"
                lblCondField.Text = tvMarkers.SelectedNode.Text
                ClearViewMarkerForm()
                cmdSave.Tag = "N"
                cmdDelete.Enabled = False
                ' A new marker starts from the column's current style: its colours, font, label
                ' height and alignment.
                With myFrmViewer.grdView.Styles(styName)
                    cmdDMBackColor.BackColor = toNetColor(.BackColor)
                    cmdDMForeColor.BackColor = toNetColor(.ForeColor)
                    lblCondFont.Font = cvtFont(.Font)
                    lblCondFont.Text = lblCondFont.Font.Name & ", " & lblCondFont.Font.SizeInPoints

                    picSizer.Font = cvtFont(.Font)
                    h = TextHeight(picSizer, "W") * 1.25
                    If h > 340 Then
                        lblCondFont.Height = h / 15
                    Else
                        lblCondFont.Height = 23
                    End If

                    Select Case .TextAlignment
                        Case MidaVan.sgAlignment.sgDefault
                            Select Case myFrmViewer.grdView.Columns(Col).DataType
                                Case MidaVan.sgDataType.sgBoolean
                                    cboAlignment.SelectedIndex = 0
                                Case Else
                                    cboAlignment.SelectedIndex = 2
                            End Select
                        Case MidaVan.sgAlignment.sgLeft, MidaVan.sgAlignment.sgLeftPadded, MidaVan.sgAlignment.sgLeftTop : cboAlignment.SelectedIndex = 0
                        Case MidaVan.sgAlignment.sgCenterCenter, MidaVan.sgAlignment.sgCenterTop, MidaVan.sgAlignment.sgCenterBottom : cboAlignment.SelectedIndex = 1
                        Case MidaVan.sgAlignment.sgRight, MidaVan.sgAlignment.sgRightPadded, MidaVan.sgAlignment.sgRightTop : cboAlignment.SelectedIndex = 2
                    End Select
                End With
            Catch Error1 As Exception
                DebugPrint("frmViewerCfg_ColCondDisplay error 1: " & Error1.Message)
            End Try
        End If

        Try
            ' The current field is the parent column for a marker node, or the node itself for a
            ' column node. ColCondSave checks input against mCurFieldType and keys new markers by
            ' mCurField. With nothing selected, both keep their previous values.
            nod = tvMarkers.SelectedNode
            With nod
                If .Parent IsNot Nothing Then
                    Col = .Parent.Name
                Else
                    Col = .Name
                End If
            End With
            mCurField = Col
            mCurFieldType = myFrmViewer.grdView.Columns(Col).DataType
        Catch Error2 As Exception

            DebugPrint("frmViewerCfg_ColCondDisplay error 2: " & Error2.Message)
        End Try
        mbInitColCond = False
        dmark = Nothing
    End Sub

    ''' <summary>
    ''' Fills the view marker tree from the viewer grid: a node for each bound column, named by its
    ''' key, and under it a node for each cell style condition on that column, named and tagged by
    ''' the condition's style, which is also the marker's key. The first column is then shown.
    ''' </summary>
    Private Sub ColCondLoad()
        ColCondClean()
        m_ViewMarkers = New cViewMarkers
        tvMarkers.Nodes.Clear()
        With myFrmViewer.grdView
            For Each c As MidaVan.SGColumn In .Columns
                ' Only columns with a non-empty DBField get a node. Captions are flattened by
                ' GetCaption so multi-line headers show on one line.
                If Len(c.DBField) > 0 Then tvMarkers.Nodes.Add(c.Key, GetCaption(c.Caption))
            Next
            For iCond As Integer = 1 To .CellStyleConditions.Count
                Dim sgCond As Object = .CellStyleConditions(iCond)
                ' Find searches top-level nodes only, so a condition on a column without a node
                ' gets neither a tree node nor a marker.
                Dim colNodes() As System.Windows.Forms.TreeNode = tvMarkers.Nodes.Find(sgCond.ConditionColKey, False)
                If colNodes.Length > 0 Then
                    Dim sMark As String = GetOpEnglish(sgCond.Condition.Operator) & " " & sgCond.Condition.Value1
                    If sgCond.Condition.Operator = MidaVan.sgOperator.cdBetween Then sMark &= " and " & sgCond.Condition.Value2
                    colNodes(0).Nodes.Add(sgCond.StyleName, sMark).Tag = sgCond.StyleName
                    With .Styles(sgCond.StyleName)
                        ' The grid's TextAlignment goes in unchanged, which is why ColCondDisplay
                        ' maps the values 0 to 9.
                        m_ViewMarkers.Add(sgCond.ConditionColKey, sgCond.Condition.Operator, sgCond.Condition.Value1, sgCond.Condition.Value2, sgCond.StyleName, sgCond.StyleName,
                            .BackColor, .ForeColor, .Font.Name, CStr(.Font.Size), .Font.Bold, .Font.Italic, .Font.Underline, .TextAlignment)
                    End With
                End If
            Next
        End With
        ' With an empty tree nothing is selected, and ColCondDisplay only logs its errors.
        If tvMarkers.Nodes.Count > 0 Then tvMarkers.SelectedNode = tvMarkers.Nodes(0)
        ColCondDisplay()
    End Sub

    ''' <summary>
    ''' sAction is "E" to save the selected marker or "N" to add one to the current field. Each
    ''' failed check shows a message, focuses the box and leaves before any marker, node or cache is
    ''' touched.
    ''' </summary>
    Private Sub ColCondSave(ByVal sAction As [String])
        Dim k As String
        Dim v1, v2 As Double
        Dim sMark As String
        Dim nod As System.Windows.Forms.TreeNode

        ' Verify values for conditional formatting
        nod = tvMarkers.SelectedNode
        If nod IsNot Nothing Then
            ' Only fields that are neither string nor Boolean need numeric values; text for string
            ' and Boolean fields is taken as typed.
            If mCurFieldType <> MidaVan.sgDataType.sgString And mCurFieldType <> MidaVan.sgDataType.sgBoolean Then
                If Not IsNumeric(txtCondVal1.Text) Then
                    MsgBox("'" & txtCondVal1.Text & "' is not a valid number.", MsgBoxStyle.Exclamation, "Please try again...")
                    txtCondVal1.Focus()
                    Exit Sub
                Else
                    v1 = CDbl(txtCondVal1.Text)

                    ' Make sure they enter a second value if value 2 is required by the condition
                    If cboCondOp.SelectedIndex + 2 = MidaVan.sgOperator.cdBetween Then
                        If Not IsNumeric(txtCondVal2.Text) Then
                            MsgBox("'" & txtCondVal2.Text & "' is not a valid number.", MsgBoxStyle.Exclamation, "Please try again...")
                            txtCondVal2.Focus()
                            Exit Sub
                        Else
                            v2 = CDbl(txtCondVal2.Text)

                            ' If value two is less then value one, swap them.
                            If v1 > v2 Then
                                ' Entering 10 and 5 rewrites the boxes to 5 and 10 before the
                                ' label text and key are built from them.
                                txtCondVal1.Text = v2
                                txtCondVal2.Text = v1
                            End If
                        End If
                    End If
                End If
            End If

            ' Ensure they entered at least one value
            If Len(txtCondVal1.Text) = 0 And Len(txtCondVal2.Text) = 0 Then
                ' Numeric fields already fail above on an empty first value, so this mainly stops
                ' empty conditions on string and Boolean fields.
                MsgBox("You must provide a value to be tested.", MsgBoxStyle.Exclamation, "Please try again...")
                txtCondVal1.Focus()
                Exit Sub
            End If

            ' Create an english sentence for the conditional style being created
            sMark = GetOpEnglish(cboCondOp.SelectedIndex + 2) + " " + txtCondVal1.Text
            If cboCondOp.SelectedIndex + 2 = MidaVan.sgOperator.cdBetween Then sMark += " and " + txtCondVal2.Text

            ' Get name of the column
            If sAction = "E" Then
                k = nod.Tag
            Else
                ' A new key ends with the clock's minutes and seconds. Adding the same condition
                ' at 12:34:56 adds "3456" before validKey, so the duplicate test below compares
                ' the field, operator and values instead of the key.
                k = validKey(mCurField & Trim(cboCondOp.SelectedIndex + 2) & Trim(txtCondVal1.Text) & Trim(txtCondVal2.Text) & Format(Now, "mmss"))
            End If

            If sAction = "N" Then
                For j As Short = 1 To m_ViewMarkers.Count
                    If m_ViewMarkers(j).CondField = mCurField And m_ViewMarkers(j).CondOp = cboCondOp.SelectedIndex + 2 And Trim(m_ViewMarkers(j).CondVal1) = Trim(txtCondVal1.Text) And Trim(m_ViewMarkers(j).CondVal2) = Trim(txtCondVal2.Text) Then
                        MsgBox("You may not create a new data marker with the condition as an existing data marker.", MsgBoxStyle.Exclamation, "Please try again...")
                        Exit Sub
                    End If
                Next

                ' Find searches all levels for the node named mCurField and takes the first match.
                ' The new child is named and tagged with the key.
                nod = tvMarkers.Nodes.Find(mCurField, True)(0).Nodes.Add(k, sMark)
                nod.Tag = k
                m_ViewMarkers.Add(mCurField, cboCondOp.SelectedIndex + 2, txtCondVal1.Text, txtCondVal2.Text, k, k, _
                ColorToUInt(cmdDMBackColor.BackColor), ColorToUInt(cmdDMForeColor.BackColor), lblCondFont.Font.Name, lblCondFont.Font.SizeInPoints, lblCondFont.Font.Bold, lblCondFont.Font.Italic, lblCondFont.Font.Underline, cboAlignment.SelectedIndex + 1)
                tvMarkers.SelectedNode = nod
                ' Redisplaying with the new node selected switches the form into edit mode for it.
                ColCondDisplay()
            Else
                Dim sMarkOld As [String]
                ' The Tags hold the operator and values as last loaded or saved. Any difference
                ' means the condition changed and the marker is re-keyed; otherwise only its
                ' formatting is updated in place.
                If cboCondOp.SelectedIndex + 2 <> CDbl(cboCondOp.Tag) Or txtCondVal1.Text <> txtCondVal1.Tag Or txtCondVal2.Text <> txtCondVal2.Tag Then
                    ' The cache entry pairs the old field, operator and values with the current
                    ' formatting and ends with "D". It is stored under the old key, replacing any
                    ' earlier entry for that key.
                    sMarkOld = mCurField & "|" & cboCondOp.Tag & "|" & txtCondVal1.Tag & "|" & txtCondVal2.Tag & "|" & ColorToUInt(cmdDMBackColor.BackColor) & "|" & ColorToUInt(cmdDMForeColor.BackColor) & "|" & lblCondFont.Font.Name & "|" & lblCondFont.Font.SizeInPoints & "|" & lblCondFont.Font.Bold & "|" & lblCondFont.Font.Italic & "|" & lblCondFont.Font.Underline & "|" & (cboAlignment.SelectedIndex + 1) & "|" & "D"
                    If cColCache.Exists(nod.Tag) Then
                        cColCache.Remove(nod.Tag)
                    End If
                    cColCache.Add(sMarkOld, nod.Tag)

                    m_ViewMarkers.Remove(nod.Tag)
                    ' The new key has no time suffix and has the same form as FormatCondStyleKey.
                    ' Only the node's Tag changes; its Name keeps the old key.
                    k = validKey(mCurField & Trim(cboCondOp.SelectedIndex + 2) & Trim(txtCondVal1.Text) & Trim(txtCondVal2.Text))
                    nod.Tag = k
                    ' Updating the Tags makes the next save compare against the values just
                    ' stored.
                    cboCondOp.Tag = cboCondOp.SelectedIndex + 2
                    txtCondVal1.Tag = txtCondVal1.Text
                    txtCondVal2.Tag = txtCondVal2.Text

                    m_ViewMarkers.Add(mCurField, cboCondOp.Tag, txtCondVal1.Text, txtCondVal2.Text, k, k, _
                    ColorToUInt(cmdDMBackColor.BackColor), ColorToUInt(cmdDMForeColor.BackColor), lblCondFont.Font.Name, lblCondFont.Font.SizeInPoints, lblCondFont.Font.Bold, lblCondFont.Font.Italic, lblCondFont.Font.Underline, cboAlignment.SelectedIndex + 1)
                Else
                    With m_ViewMarkers(nod.Tag)
                        .CondBackColor = ColorToUInt(cmdDMBackColor.BackColor)
                        .CondForeColor = ColorToUInt(cmdDMForeColor.BackColor)
                        .CondFontName = lblCondFont.Font.Name
                        .CondFontSize = CStr(lblCondFont.Font.SizeInPoints)
                        .CondFontBold = lblCondFont.Font.Bold
                        .CondFontItal = lblCondFont.Font.Italic
                        .CondFontUnln = lblCondFont.Font.Underline
                        .CondAlign = cboAlignment.SelectedIndex + 1
                    End With
                End If
                nod.Text = sMark
            End If
            nod = Nothing
            ' Reached after both adding and editing, but not after an early exit on failed input.
            ColCondCache("A")
        End If
    End Sub

    Private Sub DisplayStyles()
        For Each sgSty As MidaVan.SGStyle In myFrmViewer.grdView.Styles
        Next
    End Sub

    Private Function FormatCondStyleKey(ByVal sField As String, ByVal sgCond As MidaVan.SGCondition) As String
        ' Builds a key the same way the edit path of ColCondSave does: field, operator code and
        ' both values, trimmed, joined and passed through validKey.
        Return validKey(sField & Trim(CStr(sgCond.[Operator])) & Trim(CStr(sgCond.Value1)) & Trim(CStr(sgCond.Value2)))
    End Function

    Public Function GetCaption(ByVal sText As String) As String
        Dim szText As String
        szText = Replace(sText, ControlChars.Cr, " ")
        szText = Replace(szText, ControlChars.Lf, " ")
        ' Collapses runs of spaces. A caption of "Net", CR, LF, "Sales" becomes "Net  Sales" after
        ' the replacements and "Net Sales" after this loop.
        Do While InStr(szText, "  ") > 0
            szText = Replace(szText, "  ", " ")
        Loop
        GetCaption = Trim(szText)
    End Function

    Private Function GetColFormat(ByVal sCol As String) As String
        ' Errors are ignored, so an unknown column leaves the result unassigned.
        On Error Resume Next
        sCol = GetColumnName(sCol)
        GetColFormat = myFrmViewer.grdView.Columns(sCol).Style.Format
    End Function

    Public Function GetColumnName(ByVal sCol As String) As String
        GetColumnName = sCol
        ' The name starts two characters after the last "|", skipping the separator and the
        ' character after it. "Sales| Qty" gives "Qty", and text without "|" is returned
        ' unchanged.
        If InStrRev(sCol, "|") > 0 Then GetColumnName = Mid(sCol, InStrRev(sCol, "|") + 2)
    End Function

    ''' <summary>
    ''' Returns the marker for a selected condition node, looked up in m_ViewMarkers by the node's
    ''' Tag. Column nodes and no selection give Nothing, which ColCondDisplay treats as new-marker
    ''' mode.
    ''' </summary>
    Private Function GetCurrentDataMarker() As cViewMarker
        Dim nod As System.Windows.Forms.TreeNode
        nod = tvMarkers.SelectedNode
        If nod IsNot Nothing Then
            With nod
                If .Parent Is Nothing Then
                    Return Nothing
                Else
                    Return m_ViewMarkers(.Tag)
                End If
            End With
        Else
            Return Nothing
        End If
    End Function
End Class
