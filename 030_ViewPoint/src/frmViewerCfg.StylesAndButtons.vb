' Fills this options form from the viewer's grid and pushes the user's choices back into that
' grid. On load, GetGridSpecifcInfo copies grid formatting, column lists, group calculations,
' style settings, column conditions and print settings into the controls. When bFromOptions is
' set, the per-view controls for columns, merging, calculations and conditions are hidden or
' disabled, because only general defaults are being edited. Style edits are queued in cStyleCache
' by StyleChangeCache and written to the grid in one pass by StyleChangeApply. The Tag values on
' cmdApply and cmdRestore record what Cancel and OK must do.
Imports VB = Microsoft.VisualBasic
Imports Microsoft

Partial Friend Class frmViewerCfg
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the current state of myFrmViewer.grdView into the form's controls; frmViewerCfg_Load
    ''' calls it before the form is shown. The column-dependent lists are filled only when
    ''' bFromOptions is False.
    ''' </summary>
    Sub GetGridSpecifcInfo()

        With myFrmViewer.grdView

            'grid formatting
            If .EvenOddStyle = MidaVan.sgEvenOddStyle.sgEvenOddSolid Then chkEvenOdd.CheckState = System.Windows.Forms.CheckState.Checked
            clrEven.BackColor = .ColorEven
            clrEven.Tag = .ColorEven
            clrOdd.BackColor = .ColorOdd
            clrOdd.Tag = .ColorOdd
            clrGridlines.BackColor = .GridLinesColor
            clrGridlines.Tag = .GridLinesColor
            cboGridLines.SelectedIndex = .GridLines
            If .FitLastColumn Then chkFitLastColumn.CheckState = System.Windows.Forms.CheckState.Checked

            'column formatting items -- based on current number of columns
            If bFromOptions = False Then
                Addcbo(cboFrozenCols, "0", 1)
                ' Column 0 is left out of both lists. With 5 columns, iColCnt is 4, so the frozen
                ' list holds "0" to "4" and the merge list holds "1" to "4".
                Dim iColCnt As Short = .Columns.Count - 1
                For iCol As Short = 1 To iColCnt
                    Addcbo(cboMergeCells, CType(iCol, String), iCol)
                    Addcbo(cboFrozenCols, CType(iCol, String), iCol + 1)
                Next
                cboFrozenCols.Text = CType(.FrozenColCount, String)
                cboFrozenCols.Tag = .FrozenColCount
            Else
                cboFrozenCols.Visible = False
                lblFrozenCols.Visible = False
            End If
        End With

        If bFromOptions = False Then
            cboMergeCells.SelectedIndex = 0
            Dim iMerge As Short = 0
            ' Counts merged columns from index 1. For example, if columns 1 and 3 are set to
            ' sgCMMerge, iMerge is 2 and the combo shows "2". When no column merges, the combo
            ' falls back to "1" and the checkbox is cleared.
            For iCol As Short = 1 To myFrmViewer.grdView.Columns.Count - 1
                If myFrmViewer.grdView.Columns(iCol).MergeCells = MidaVan.sgCellMerge.sgCMMerge Then iMerge = iMerge + 1
            Next iCol
            If iMerge > 0 Then
                cboMergeCells.Text = CType(iMerge, String)
                chkMergeCells.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                cboMergeCells.Text = CType(1, String)
                chkMergeCells.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
            cboMergeCells.Visible = False
            chkMergeCells.Visible = False
            lblMergeCells.Visible = False
        End If

        With myFrmViewer.grdView

            If .GroupByBoxVisible Then chkGroupByVisible.CheckState = System.Windows.Forms.CheckState.Checked
            txtGroupByText.Text = .GroupByBoxText
            ' The hide-group-column checkbox mirrors BkgPictureAlignment being sgAlignTile.
            If .BkgPictureAlignment = MidaVan.sgPicAlignment.sgAlignTile Then
                chkHideGroupCol.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkHideGroupCol.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' Only columns with a database field are offered for calculations, and Boolean and
            ' Object columns are skipped. Each entry reads "caption | key", and entry 0 is a
            ' placeholder.
            If bFromOptions = False Then
                txtFooter.Text = Nothing
                cboNumericFields.Items.Clear()
                Addcbo(cboNumericFields, "Choose a field...", 0)
                Dim c As MidaVan.SGColumn
                For Each c In .Columns
                    If VB.Len(c.DBField) > 0 Then
                        If c.DataType <> MidaVan.sgDataType.sgBoolean And c.DataType <> MidaVan.sgDataType.sgObject Then
                            Addcbo(cboNumericFields, GetCaption(c.Caption) & " | " & c.Key, c.ColIndex)
                        End If
                    End If
                Next
            End If
        End With

        If bFromOptions = False Then
            With cboCalculations
                .Items.Clear()
                .Items.Add("Count")
                .Items.Add("Maximum")
                .Items.Add("Minimum")
                .Items.Add("Sum")
                .Items.Add("Average")
            End With
            ' Index 3 is "Sum" in the list just built, so Sum is the default calculation.
            cboCalculations.SelectedIndex = 3
            cboNumericFields.SelectedIndex = 0

            With myFrmViewer.grdView
                If .Groups.Count > 0 Then
                    Dim iGrp As Short
                    iGrp = .Groups.Count
                    ' Looks at the group whose index equals Groups.Count. The calculation, field
                    ' and mask are restored from the viewer's labels only when that group has
                    ' calculations.
                    If .Groups.Item(iGrp).Calculations.Count > 0 Then
                        cboCalculations.Text = myFrmViewer.lblGrpCalc.Text
                        If VB.Len(myFrmViewer.lblGrpCol.Text) > 0 Then
                            For iCol As Short = 0 To cboNumericFields.Items.Count - 1
                                ' The first entry whose text contains the stored column label is
                                ' selected. Entry 0, the placeholder, is also tested.
                                If InStr(CType(cboNumericFields.Items(iCol), String), myFrmViewer.lblGrpCol.Text) > 0 Then
                                    cboNumericFields.SelectedIndex = iCol
                                    Exit For
                                End If
                            Next iCol
                        End If
                        txtMask.Text = CType(myFrmViewer.lblGrpCol.Tag, String)
                    End If
                    txtFooter.Text = myFrmViewer.lblGrpText.Text
                End If
            End With
            ' Clear is enabled only when a real field, not the placeholder at 0, is selected.
            If cboNumericFields.SelectedIndex > 0 Then
                cmdClearCalc.Enabled = True
            Else
                cmdClearCalc.Enabled = False
            End If
        Else
            cmdClearCalc.Visible = False
            cboNumericFields.Visible = False
            cboCalculations.Visible = False
            txtMask.Visible = False
            txtFooter.Visible = False
            _lblOptions_0.Visible = False
            _lblOptions_1.Visible = False
            _lblOptions_2.Visible = False
            _lblOptions_3.Visible = False
        End If

        'fonts/colors
        cboStyles.Tag = Nothing
        cStyleCache = New StringCollection
        cboStyles.Items.Clear()
        Addcbo(cboStyles, "Normal", 1)
        Addcbo(cboStyles, "Frozen", 2)
        Addcbo(cboStyles, "GridBackground", 3)
        Addcbo(cboStyles, "GroupByBox", 4)
        Addcbo(cboStyles, "GroupByBoxCell", 5)
        Addcbo(cboStyles, "GroupFooter", 6)
        Addcbo(cboStyles, "GroupHeader", 7)
        Addcbo(cboStyles, "Heading", 8)
        Addcbo(cboStyles, "PageFooter", 9)
        Addcbo(cboStyles, "PageHeader", 10)
        Addcbo(cboStyles, "Selection", 11)
        Addcbo(cboStyles, "CurrentRow", 12)
        Addcbo(cboStyles, "CurrentCell", 13)
        Addcbo(cboStyles, "Subtotals", 14)
        cboStyles.Text = "Normal"
        With (myFrmViewer.grdView.Styles.Item("Normal"))
            clrBackground.BackColor = toNetColor(.BackColor)
            clrForeground.BackColor = toNetColor(.ForeColor)
            lblFontname.Text = .Font.Name & ", " & .Font.Size
            lblFontname.Font = cvtFont(.Font)
        End With
        cboStyles.Tag = "Normal"
        ' Normal starts with its color controls hidden, matching the "Normal" branch in
        ' cboStyles_SelectedIndexChanged.
        lblBackgroundColor.Visible = False
        clrBackground.Visible = False
        btnBackground.Visible = False
        lblForegroundColor.Visible = False
        clrForeground.Visible = False
        btnForeground.Visible = False

        'Column Conditions
        If bFromOptions = False Then
            ' mbInitColCond is True only while ColCondLoad runs and is reset right after it.
            mbInitColCond = True
            ColCondLoad()
            mbInitColCond = False
        Else
            tabOptions.TabPages.Item(3).Enabled = False
        End If

        ' Any action other than "Apply" loads the print settings into the form, so "Load" fills
        ' the print controls.
        GridPrinterSettings("Load")
    End Sub

    ''' <summary>
    ''' Turns a condition operator code into display text. Codes run from 2 to 8, and any other
    ''' value gives an empty string. cboCondOp_SelectedIndexChanged adds 2 to the combo index to get
    ''' the code.
    ''' </summary>
    Private Function GetOpEnglish(ByVal i As Short) As String
        Select Case i
            Case 2
                GetOpEnglish = "If less than"
            Case 3
                GetOpEnglish = "If less than or equal to"
            Case 4
                GetOpEnglish = "If greater than"
            Case 5
                GetOpEnglish = "If greater than or equal to"
            Case 6
                GetOpEnglish = "If equal to"
            Case 7
                GetOpEnglish = "If between"
            Case 8
                GetOpEnglish = "If contains the value"
            Case Else
                GetOpEnglish = ""
        End Select
    End Function

    ''' <summary>
    ''' "Apply" copies the print fields to the grid's PrintSettings, converting inches to twips. Any
    ''' other action copies the other way, converting twips to inches. Header, footer and bottom/top
    ''' margins use the Y conversion; left and right margins use the X conversion.
    ''' </summary>
    Private Sub GridPrinterSettings(ByVal sAction As String)

        With myFrmViewer.grdView.PrintSettings
            If sAction = "Apply" Then
                .HeaderText = txtRptHeader.Text
                .HeaderHeight = InchToTwipY(txtRptHeaderHt.Text)
                .FooterText = txtRptFooter.Text
                .FooterHeight = InchToTwipY(txtRptFooterHt.Text)
                .TranslateColors = chkTranslateColors.CheckState = System.Windows.Forms.CheckState.Checked
                .MarginBottom = InchToTwipY(txtBMarg.Text)
                .MarginLeft = InchToTwipX(txtLMarg.Text)
                .MarginRight = InchToTwipX(txtRMarg.Text)
                .MarginTop = InchToTwipY(txtTMarg.Text)
                If optLandscape.Checked Then
                    .RepeatFrozenRows = True
                Else
                    .RepeatFrozenRows = False
                End If
            Else
                txtRptHeader.Text = .HeaderText
                txtRptHeaderHt.Text = TwipToInchY(.HeaderHeight)
                txtRptFooter.Text = .FooterText
                txtRptFooterHt.Text = TwipToInchY(.FooterHeight)
                If .TranslateColors Then chkTranslateColors.CheckState = System.Windows.Forms.CheckState.Checked Else chkTranslateColors.CheckState = System.Windows.Forms.CheckState.Unchecked
                txtBMarg.Text = TwipToInchY(.MarginBottom)
                txtLMarg.Text = TwipToInchX(.MarginLeft)
                txtRMarg.Text = TwipToInchX(.MarginRight)
                txtTMarg.Text = TwipToInchY(.MarginTop)
                If .RepeatFrozenRows Then
                    optLandscape.Checked = True
                Else
                    optPortrait.Checked = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Measures sText in the named style's font using picSizer and adds 10% padding. For example, a
    ''' measured height of 200 gives 220.
    ''' </summary>
    Private Function PageHeaderFooterHeight(ByVal sStyle As String, ByVal sText As String) As Single

        picSizer.Font = cvtFont(myFrmViewer.grdView.Styles(sStyle).Font)
        PageHeaderFooterHeight = CType(UpgradeSupport.TextHeight(picSizer, sText) * 1.1, Single)

    End Function

    ''' <summary>
    ''' Writes every queued style edit to the grid, then replaces the cache so each edit is applied
    ''' only once. Each entry is the pipe-separated string built by StyleChangeCache, for example
    ''' "Heading|16777215|0|Arial|10|True|False|False".
    ''' </summary>
    Public Sub StyleChangeApply()
        'string holds -
        '  style name
        '  backcolor
        '  forecolor
        '  font name
        '  font size
        '  font bold
        '  font italic
        '  font underline

        On Error GoTo 0

        Dim sValues() As String
        Dim cVal As Object

        For Each cVal In cStyleCache
            sValues = Split(CType(cVal, String), "|")
            With myFrmViewer.grdView.Styles
                .Item(sValues(0)).BackColor = CType(sValues(1), UInteger)
                .Item(sValues(0)).ForeColor = CType(sValues(2), UInteger)
                .Item(sValues(0)).Font.Name = sValues(3)
                .Item(sValues(0)).Font.Size = CType(sValues(4), Decimal)
                .Item(sValues(0)).Font.Bold = CType(sValues(5), Boolean)
                .Item(sValues(0)).Font.Italic = CType(sValues(6), Boolean)
                .Item(sValues(0)).Font.Underline = CType(sValues(7), Boolean)
            End With
            ' After the PageHeader or PageFooter style changes, the matching TextChanged handler
            ' is called directly so its logic runs again with the new font.
            If sValues(0) = "PageHeader" Then
                txtRptHeader_TextChanged(txtRptHeader, New System.EventArgs())
            End If
            If sValues(0) = "PageFooter" Then
                txtRptFooter_TextChanged(txtRptFooter, New System.EventArgs())
            End If
        Next
        cStyleCache = New StringCollection

    End Sub

    ''' <summary>
    ''' Saves the style shown in cboStyles, taken from the color swatches and the font label, into
    ''' cStyleCache under the style name. An existing entry for that name is removed first, so only
    ''' the latest edit for each style is kept. Nothing is cached while Tag is empty or no style is
    ''' selected.
    ''' </summary>
    Public Sub StyleChangeCache()
        If VB.Len(cboStyles.Tag) = 0 Or cboStyles.SelectedIndex < 0 Then Exit Sub

        Dim sValues As String
        Dim sKey As String

        sKey = cboStyles.Text
        sValues = sKey & "|" & CType(UpgradeSupport.ColorToUInt(clrBackground.BackColor), String) & "|" & CType(UpgradeSupport.ColorToUInt(clrForeground.BackColor), String) & "|" & lblFontname.Font.Name & "|" & CType(lblFontname.Font.SizeInPoints, String) & "|" & CType(lblFontname.Font.Bold, String) & "|" & CType(lblFontname.Font.Italic, String) & "|" & CType(lblFontname.Font.Underline, String)

        If cStyleCache.Exists(sKey) Then cStyleCache.Remove(sKey)
        cStyleCache.Add(sValues, sKey)
    End Sub

    Private Sub cboAlignment_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboAlignment.SelectedIndexChanged
        ColCondChange()

    End Sub

    Private Sub cboCondOp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboCondOp.SelectedIndexChanged
        ColCondChange()

        ' Index 5 gives code 7, "If between", which needs a second value. For any other operator
        ' the second value is cleared and hidden, so an old upper bound is not left behind.
        If cboCondOp.SelectedIndex + 2 = 7 Then
            txtCondVal2.Visible = True
            lblCondBetween.Visible = True
        Else
            txtCondVal2.Text = ""
            txtCondVal2.Visible = False
            lblCondBetween.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the chosen field's format in the mask box and allows the calculation to be cleared.
    ''' </summary>
    Private Sub cboNumericFields_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboNumericFields.SelectedIndexChanged
        txtMask.Text = GetColFormat(cboNumericFields.Text)
        cmdClearCalc.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads the chosen style's colors and font into the preview controls and records the style
    ''' name in Tag. Normal shows only the font, GridBackground shows only the background color, and
    ''' every other style shows both colors and the font.
    ''' </summary>
    Private Sub cboStyles_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboStyles.SelectedIndexChanged
        With ((myFrmViewer.grdView.Styles.Item(VB.Trim(cboStyles.Text))))
            clrBackground.BackColor = toNetColor(.BackColor)
            clrForeground.BackColor = toNetColor(.ForeColor)
            lblFontname.Font = cvtFont(.Font)
            lblFontname.Text = .Font.Name & ", " & .Font.Size
        End With
        cboStyles.Tag = cboStyles.Text
        Select Case cboStyles.Tag
            Case "Normal"
                lblBackgroundColor.Visible = False
                clrBackground.Visible = False
                btnBackground.Visible = False
                lblForegroundColor.Visible = False
                clrForeground.Visible = False
                btnForeground.Visible = False
                lblStyleFont.Visible = True
                lblFontname.Visible = True
                cmdFont.Visible = True
            Case "GridBackground"
                lblBackgroundColor.Visible = True
                clrBackground.Visible = True
                btnBackground.Visible = True
                lblForegroundColor.Visible = False
                clrForeground.Visible = False
                btnForeground.Visible = False
                lblStyleFont.Visible = False
                lblFontname.Visible = False
                cmdFont.Visible = False
            Case Else
                lblBackgroundColor.Visible = True
                clrBackground.Visible = True
                btnBackground.Visible = True
                lblForegroundColor.Visible = True
                clrForeground.Visible = True
                btnForeground.Visible = True
                lblStyleFont.Visible = True
                lblFontname.Visible = True
                cmdFont.Visible = True
        End Select
    End Sub

    Private Sub clrForeground_Click()
        StyleChangeCache()

    End Sub

    ''' <summary>
    ''' Pushes the options to the grid while the form stays open. Apply's Tag is set to "Y" so
    ''' Cancel knows to revert the layout, and Restore's Tag is set to "N" so OK applies and saves
    ''' normally.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        CursorWait()
        cmdApply.Tag = "Y"
        cmdRestore.Tag = "N"
        ApplyOptions()
        CursorReset(True)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Changes are reverted only if Apply was used. Otherwise the grid was never changed, so
        ' closing is enough.
        If cmdApply.Tag = "Y" Then
            myFrmViewer.LayoutRevert()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the calculation controls back to their defaults: the placeholder field and "Sum".
    ''' </summary>
    Private Sub cmdClearCalc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearCalc.Click
        cboNumericFields.SelectedIndex = 0
        cboCalculations.SelectedIndex = 3
        txtMask.Text = Nothing
        txtFooter.Text = Nothing
        cmdClearCalc.Enabled = False
    End Sub

    Private Sub cmdCondFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCondFont.Click
        ChangeFont(lblCondFont)
        ColCondChange()
    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        ColCondDelete()
    End Sub

    ''' <summary>
    ''' Any error jumps to the end and the click does nothing. The column condition is updated only
    ''' when ChangeColor returns True.
    ''' </summary>
    Private Sub cmdDMBackColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDMBackColor.Click
        On Error GoTo ErrHandler

        If ChangeColor(cmdDMBackColor.BackColor, "BackColor") Then
            ColCondChange()
        End If
ErrHandler:

    End Sub

    Private Sub cmdDMForeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDMForeColor.Click
        On Error GoTo ErrHandler

        If ChangeColor(cmdDMForeColor.BackColor, "ForeColor") Then
            ColCondChange()
        End If
ErrHandler:

    End Sub

    Private Sub cmdFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFont.Click
        ChangeFont(lblFontname)
        StyleChangeCache()
    End Sub

    ''' <summary>
    ''' When Restore was not chosen, the options are applied and the layout is saved with True.
    ''' After Restore, the layout is saved with False and the generic "Other" layout is loaded
    ''' instead.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        CursorWait()
        If cmdRestore.Tag <> "Y" Then
            ApplyOptions()
            myFrmViewer.LayoutSave(True)
        Else
            myFrmViewer.LayoutSave(False)
            myFrmViewer.LayoutLoadGeneric(True, "Other")
        End If
        CursorReset(True)
        Me.Close()
    End Sub

    Private Sub cmdRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestore.Click
        ' The prompt differs between default formatting and per-view formatting. On Yes, the tags
        ' are set and the OK path runs, which also closes the form.
        If safeMsgBox(If(bFromOptions, "Are you sure you want to remove the default formatting from this computer?", "Are you sure you want to remove the formatting from this view/table?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ViewPoint Grid Formatting", Nothing, Nothing, Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then
            cmdRestore.Tag = "Y"
            cmdApply.Tag = "N"
            cmdOK_Click(cmdOK, New System.EventArgs())
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        ' The button's Tag is passed to ColCondSave, and the button is disabled after saving.
        ColCondSave(cmdSave.Tag)
        cmdSave.Enabled = False
    End Sub

    Private Sub frmViewerCfg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim obSEQGViewer As Object

        'CenterScreen
        Me.SetBounds(CType((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, Integer), CType((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, Integer), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        GetGridSpecifcInfo()

        ' Errors from here to the end of the handler are skipped, so the form still opens if the
        ' print object cannot be created.
        On Error Resume Next
        obSEQGViewer = CreateObject("SEQUEL_Printer.ClassicPrint")
        With obSEQGViewer
            .ScaleMode = 1 'twips
            ' The unprintable margin is half the gap between the object's outer and inner widths
            ' in twips. For example, 12240 and 11520 give 360 twips. A zero result falls back to
            ' half an inch, and the height is handled the same way.
            sglUnPrtX = (.Width - .ScaleWidth) / 2
            If sglUnPrtX = 0 Then
                sglUnPrtX = InchToTwipX(0.5)
            End If
            sglUnPrtY = (.Height - .ScaleHeight) / 2
            If sglUnPrtY = 0 Then
                sglUnPrtY = InchToTwipY(0.5)
            End If
        End With

    End Sub

    Private Sub frmViewerCfg_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Drops this form's reference to the viewer form when it closes.
        myFrmViewer = Nothing
    End Sub
End Class
