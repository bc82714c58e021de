Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images.Shared
Partial Friend Class frmPromptVALVAVIA
	Inherits System.Windows.Forms.Form
	' Filename:     frmPrmpValvaVia.frm
	' Description:  Form that prompts the user to enter the run-time values of the
	'               SEQUELvariables used in SCRIPT statement in the ASC or MNU files
	'               Variables are those starting with either & or # (normal, non-encrypted).

    ''' <summary>
    ''' Adds one row, with a label, an entry control and a help icon, for each variable that needs a
    ''' value. Non-prompted variables get their default, and then the form is sized. PromptedVarCnt
    ''' is not reset here, so it must be 0 on entry.
    ''' </summary>
    Public Sub LoadPrompts()
        'THIS HANDLES THE SCRIPT METHOD

        Dim i As Short, j As Short, k As Short, l As Short, m As Short
        Dim e As SEQUELvariable
        Dim str As String
        Dim PJstr As String
        Dim varDefaultName As String
        Dim misc As String, Misc1 As String
        Dim varnam As String

        Dim totalPromptWidth, Spccnt, lngth, totalWdth, totSpcWdth As Single
        Dim vb_format As String
        Dim n, z, x As Short
        Dim strVar, strVal As String
        Dim chkval As Boolean
        Dim STRTM As String
        Dim txtpromptwidth As Single
        Dim pmtWidth, vrm, FrmH, FrmW As Single
        Dim Pmt As SEQUELvariable.ValidVariableTypes
        Dim Variables As Object
        Dim varDataLen() As Object
        Dim varDataMulti() As Object
        Dim loopControl As Short
        Dim x3 As Short
        Dim varType As SEQUELvariable.ValidVariableTypes
        Dim vartmp As String
        Dim q As Short
        Dim t As Short
        Dim newFrmHt As Single

        Dim tb As System.Windows.Forms.TextBox
        Dim ScreenBounds As System.Drawing.Rectangle


        Dim parmVal As String
        Dim previousParmList() As String
        Dim tmpvar As SEQUELvariable

        'loop through all the variables
        'if the variable has a prompt
        'then load up a new prompt
        txtpromptwidth = UpgradeSupport.TextWidth(StrDup(35, "Z"), txtValue(0))

        'CHANGED - 4/9/2002: The following lines are no longer required due to
        'the changes in ApplyControlFormat, in the Common.Utilities class
        Dim totalFormWidth As Single
        ' The form width is kept in twips, like maxWidth and totalWdth, and starts at the current
        ' width.
        totalFormWidth = PixelsToTwipsX(Me.Width)
        'END CHANGE
        For j = 1 To tmpViewObj.SEQUELvariables.count
            e = tmpViewObj.SEQUELvariables.Item(j)
            ' The compressed rule is written back to the variable itself, so it stays that way
            ' after this dialog.
            e.IntegrityRule = CompressExpression(e.IntegrityRule)
            ' And binds tighter than Or, so the date, value and default test qualifies only "*NP".
            ' "*NOPROMPT" and "*NOPMT" always take this branch. CompareMethod.Text makes all three
            ' matches case-insensitive.
            If StrComp(e.PromptText, "*NOPROMPT", CompareMethod.Text) = 0 Or StrComp(e.PromptText, "*NOPMT", CompareMethod.Text) = 0 Or StrComp(e.PromptText, "*NP", CompareMethod.Text) = 0 And (e.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Or e.VariableValue <> "" Or e.DefaultValueRunTime <> "") Then
                'Dont prompt 4 value
                'MOVED HERE ON 5/21/2002, INSERTL IF statement
                'WHICH MAKES SURTE WE ARE TALKING ABOUT A VARIABLE THAT IS NOT BLANK
                If e.VariableValue = vbNullString Then
                    If UpgradeSupport.lenb(e.DefaultValueRunTime) > 0 Then
                        e.VariableValue = getSpecialVal(tmpViewObj.ObjectSystem, e.DefaultValueRunTime)

                        ' dteValue(0) is the design-time template and serves here as a scratch
                        ' picker. It turns the special value into a date so it can be written back
                        ' in strDteFmt.
                        If e.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then dteValue(0).Value = SetDefaultDate(e.VariableValue)
                    Else
                        If e.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then dteValue(0).Value = VB.DateAndTime.Now
                    End If
                    If e.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                        dteValue(0).Format = DateTimePickerFormat.Custom
                        dteValue(0).CustomFormat = strDteFmt
                        e.VariableValue = OutDateFormat(dteValue(0))
                        ' The template picker is set back to the current time so no date from this
                        ' variable stays in it.
                        dteValue(0).Value = VB.DateAndTime.Now
                    End If
                End If
            Else
                'MODIFIED ON 4/15/2002 ADDED  OR tmpViewObj.ObjectType = SEQUELScript
                'THIS HANDLES the case where we have a SPCVAL that is not set in the SORT SECTION BUT for which we still need to prompt for values
                If InStr(UCase(tmpViewObj.sqlStmt), UCase(e.VariableName)) > 0 Or tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Or tmpViewObj.ScriptName <> "" Then
                    ' The name is matched case-insensitively as a substring of the SQL. Script
                    ' objects and objects with a script name prompt for every variable.
                    misc = e.IntegrityRule
                    'Found prompt.
                    PromptedVarCnt = PromptedVarCnt + 1

                    ' Prompts are numbered from 1, and element 0 of every array and control array
                    ' is the design-time template. Each array grows in step with the loaded
                    ' controls so that index n means the same prompt everywhere.
                    ReDim Preserve varData(PromptedVarCnt)
                    Me.lblPrompt.Load(PromptedVarCnt)
                    Me.lblSpacing.Load(PromptedVarCnt)
                    Me.txtValue.Load(PromptedVarCnt)
                    Me.txtValue(PromptedVarCnt).BringToFront() 'BRING IT TO THE FRONT LIKE THE ORDINARY ONE

                    'MODIFIED ON 4-8-20 Added cboValue Load control
                    'TO PROVIDE CHECKING CAPACITY
                    Me.cboValue.Load(PromptedVarCnt)
                    Me.cboValue(PromptedVarCnt).BringToFront()

                    'ADDED ON 5/16/2002 TO PROOVIDE THE SAME DATE FUNCTIONALITY FOR THE MNUVER PROMPT
                    'HANDLING AS THAT PROVIDE IN PROMPTVER
                    Call loadDateControl(PromptedVarCnt)

                    dteValue(PromptedVarCnt).BringToFront() 'MOVE IT TO THE TOP

                    Me.picExtHelp.Load(PromptedVarCnt)
                    'THIS LINE IS DIFFERENT THAN THAT SO PRESENT IN PROMPT VER
                    'WHERE WE BRING A NON VISIBLE CONTROL TO THE FRONT (WITH THE REFRESH)
                    'HERE, WE BRING A VISIBLE CONTROL THAT WE LOAD DYNAMICALLY TO THE FRONT
                    Me.picExtHelp(PromptedVarCnt).BringToFront()

                    ReDim Preserve checkUpperCase(PromptedVarCnt)
                    ReDim Preserve checkLen(PromptedVarCnt)
                    ReDim Preserve checkMulti(PromptedVarCnt)
                    ReDim Preserve listDataQuoted(PromptedVarCnt)
                    ReDim Preserve promptWidth(PromptedVarCnt)
                    listDataQuoted(PromptedVarCnt) = True

                    varData(PromptedVarCnt).VarName = e.VariableName

                    'Loading up implicit prompts
                    If InStr(UCase(misc), "PASSWORD") > 0 Then txtValue.Item(PromptedVarCnt).PasswordChar = "*"

                    varnam = extractRule("check", misc)
                    If Len(varnam) > 0 Then
                        Variables = Split(varnam, " ")
                        n = safeUbound((Variables)) - 1 '<== GOOD
                        For x = 0 To n
                            ' Check tokens are matched in uppercase, and unknown tokens are
                            ' ignored. MULTIN acts like MULTI but leaves list values unquoted.
                            Select Case UCase(Variables(x))
                                Case "LEN"
                                    checkLen(PromptedVarCnt) = True
                                Case "UC"
                                    checkUpperCase(PromptedVarCnt) = True
                                Case "MULTI"
                                    'Multi chk input data for some lists
                                    checkMulti(PromptedVarCnt) = True
                                Case "MULTIN"
                                    'UPPER
                                    'did not quote character data
                                    checkMulti(PromptedVarCnt) = True
                                    listDataQuoted(PromptedVarCnt) = False

                            End Select
                        Next
                    End If
                    'Visible both label/text box
                    lblPrompt(PromptedVarCnt).Visible = True
                    lblSpacing(PromptedVarCnt).Visible = True
                    txtValue(PromptedVarCnt).Visible = True
                    If e.ExtendedHelp <> "" Then picExtHelp(PromptedVarCnt).Visible = True

                    'CHANGED ON 11/29/2001: due to update at SEQUELview level
                    'that makes prompt text a complete label by itself
                    'Prompt name (what is shown as caption)
                    If VB.Left(e.PromptText, 1) = "&" Then
                        ' The extra "&" makes the label show the leading ampersand literally
                        ' instead of using it as an access key.
                        lblPrompt(PromptedVarCnt).Text = "&" & e.PromptText
                    Else
                        Select Case UCase(e.PromptText) 'Replace source at SaveVarsIntoViews
                            'Replace the default prompt (if name is *none or *blank
                            Case "*BLANK"
                                lblPrompt(PromptedVarCnt).Text = ""
                            Case "*NONE", "" 'If *NONE or if blank (in prior ver)
                                ' Putting "&" in front of the name makes its first letter the
                                ' access key.
                                lblPrompt(PromptedVarCnt).Text = "&" & e.VariableName
                            Case Else
                                lblPrompt(PromptedVarCnt).Text = e.PromptText
                        End Select
                    End If
                    If (e.VariableValue = vbNullString) Then
                        'Text value(could be modified to default value)
                        If e.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                            ' A reprompt value takes precedence over the run-time default. Only
                            ' Qstring values have their quotes stripped.
                            If UpgradeSupport.lenb(e.RepromptValue) > 0 Then
                                txtValue.Item(PromptedVarCnt).Text = StripQuotes(e.RepromptValue)
                            Else
                                txtValue.Item(PromptedVarCnt).Text = StripQuotes(getSpecialVal(tmpViewObj.ObjectSystem, e.DefaultValueRunTime))
                            End If 'Len
                        Else 'Numeric
                            If UpgradeSupport.lenb(e.RepromptValue) > 0 Then
                                txtValue.Item(PromptedVarCnt).Text = e.RepromptValue
                            Else
                                txtValue.Item(PromptedVarCnt).Text = getSpecialVal(tmpViewObj.ObjectSystem, e.DefaultValueRunTime)
                            End If
                        End If
                    Else 'Fixed value new already assigned runtime
                        txtValue.Item(PromptedVarCnt).Text = e.VariableValue

                        'CHANGED - 3/29/2002 - DELETED CONDITIONAL STATEMENT
                        'THIS GENERAL DISABLING SHOULD BE APPLIED TO BOTH SCREEN
                        'AND BATCH ENVIRONMENTS AND R ECAUSES DEFECT #3221
                        Dim Result As Boolean

                        If DesignMode_Renamed Then
                            Result = False
                        Else
                            Result = True
                        End If

                        ' A preset value locks all three entry controls except in design mode. It
                        ' is counted in PromptedSetvarCnt either way.
                        If Result Then
                            txtValue.Item(PromptedVarCnt).Enabled = False 'User can not change a fixed value
                            cboValue(PromptedVarCnt).Enabled = False
                            dteValue(PromptedVarCnt).Enabled = False
                        End If

                        PromptedSetvarCnt = PromptedSetvarCnt + 1
                    End If
                    ' Tag holds the 1-based index into SEQUELvariables, which maps the entry back
                    ' to its variable.
                    txtValue.Item(PromptedVarCnt).Tag = j
                    'Alpha right justified
                    varType = e.VariableType
                    Select Case varType
                        Case SEQUELvariable.ValidVariableTypes.Number, SEQUELvariable.ValidVariableTypes.Qstring
                            txtValue.Item(PromptedVarCnt).MaxLength = e.Length
                            ' For example, a length of 3 still allows 5 characters.
                            If txtValue.Item(PromptedVarCnt).MaxLength < 5 Then txtValue.Item(PromptedVarCnt).MaxLength = 5
                        Case SEQUELvariable.ValidVariableTypes.DateVar

                            'ADDED ON 4/4/2002 IN DEV KIT VERSION
                            'SAYS MUST BE DISABLED IF WE ARE TALKING ABOUT A SCRIPT
                            'SAVED NOT AS VIEW

                            If tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Or tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.script Then
                                ' For scripts, *ALL, *OMIT and *ANY are offered through the omit
                                ' check box, which the check below turns on through OmitLeading.
                                If e.isSpecialValue("*ALL") Or e.isSpecialValue("*OMIT") Or e.isSpecialValue("*ANY") Then
                                    e.OmitLeading = "."
                                End If
                            End If
                            If UpgradeSupport.lenb(e.OmitLeading) > 0 Or UpgradeSupport.lenb(e.OmitTrailing) > 0 Then
                                dteValue(PromptedVarCnt).OMIT = True 'enable omit
                                dteValue(PromptedVarCnt).ShowCheckBox = True 'display
                            End If
                            'CHANGED 11/28/01 SPCVAL ONLY COUNT IF NOT *ALL-OMIT
                            'Enabled select all
                            If safeUbound(e.getSPCVALlist) > 0 Then
                                If tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Or tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.script Then
                                    ' These three are already handled by the omit check box, so
                                    ' SPCVAL is not turned on for them.
                                    If (e.isSpecialValue("*ALL") Or e.isSpecialValue("*OMIT") Or e.isSpecialValue("*ANY")) Then
                                    Else
                                        dteValue(PromptedVarCnt).SPCVAL = True
                                        dteValue(PromptedVarCnt).ShowCheckBox = True
                                    End If
                                Else
                                    dteValue(PromptedVarCnt).SPCVAL = True
                                    dteValue(PromptedVarCnt).ShowCheckBox = True
                                End If
                            End If

                            txtValue(PromptedVarCnt).Visible = False
                            cboValue(PromptedVarCnt).Visible = False
                            dteValue(PromptedVarCnt).Visible = True
                            ' The Tag, not Visible, marks which entry control is in use. Visible
                            ' reads False while the form is still hidden, and the checks below run
                            ' before it is shown.
                            dteValue(PromptedVarCnt).Tag = "visible"
                            '------------End of change---------------
                            'Default digit filtering will not apply
                        Case Else
                    End Select

                    'PMTvalue list.
                    'If a valid list is found do not allow anything but
                    'the list values to be used
                    'ADDED ON 4-9-2002
                    cboValuesWidth = 0
                    LoadCboValues(e, PromptedVarCnt)
                    'ADDED ON 4/4/2002
                    If cboValue(PromptedVarCnt).Tag = "visible" Then
                        dteValue(PromptedVarCnt).Visible = False
                        dteValue(PromptedVarCnt).Tag = Nothing
                    Else
                        ' The pre-filled text is parsed into the picker and then written back in
                        ' strDteFmt, so the text and the picker match.
                        If e.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then 'Parse prompted pre-val into dte val
                            If txtValue.Item(PromptedVarCnt).Text <> "" Then
                                dteValue(PromptedVarCnt).Value = SetDefaultDate(txtValue.Item(PromptedVarCnt).Text)
                            Else
                                dteValue(PromptedVarCnt).Value = VB.DateAndTime.Now
                            End If
                            dteValue(PromptedVarCnt).Refresh()
                            txtValue(PromptedVarCnt).Text = OutDateFormat(dteValue(PromptedVarCnt))
                        End If
                    End If


                    If dteValue(PromptedVarCnt).Tag = "visible" Then
                        dteValue(PromptedVarCnt).Format = DateTimePickerFormat.Custom
                        dteValue(PromptedVarCnt).CustomFormat = strDteFmt
                        If tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.script Or tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.script Then
                            If StrComp(Trim(e.DefaultValueRunTime), "*OMIT", CompareMethod.Text) = 0 Or StrComp(Trim(e.DefaultValueRunTime), "*ALL", CompareMethod.Text) = 0 Then
                                dteValue(PromptedVarCnt).CheckBox1.Checked = False
                                'CHECK ON WHY THIS NEEDS TO BE DONE SINCECHECKED VALUE WILL chaange
                                'BECAUSE OF SETTING RTN
                                dteValue_ValueChanged(dteValue(PromptedVarCnt), New System.EventArgs())
                            Else
                                txtValue.Item(PromptedVarCnt).Text = OutDateFormat(dteValue(PromptedVarCnt))
                            End If
                        Else
                            ' Outside scripts the default is treated as omit only when it is not
                            ' also one of the variable's own special values.
                            If (StrComp(Trim(e.DefaultValueRunTime), "*OMIT", CompareMethod.Text) = 0 Or StrComp(Trim(e.DefaultValueRunTime), "*ALL", CompareMethod.Text) = 0) And Not e.isSpecialValue(Trim(e.DefaultValueRunTime)) Then
                                dteValue(PromptedVarCnt).CheckBox1.Checked = False
                                'CHECK ON WHY THIS NEEDS TO BE DONE SINCECHECKED VALUE WILL chaange
                                'BECAUSE OF SETTING RTN
                                dteValue_ValueChanged(dteValue(PromptedVarCnt), New System.EventArgs())
                            Else
                                txtValue.Item(PromptedVarCnt).Text = OutDateFormat(dteValue(PromptedVarCnt))
                            End If
                        End If
                    End If
                    '------------End of change---------------

                    'CHANGED - 4/8/2002: The spacing
                    'var must be found by this funtion, but the call to ApplyControlFormat
                    'is taking care of the same work
                    'If the user has not selected ignore prompt value
                    'then do the normal prompting
                    'Determine prompt width
                    If cboValuesWidth > 0 Then
                        pmtWidth = cboValuesWidth
                    Else
                        ' A length of 0 to 5 becomes 5, and two characters are added. For example,
                        ' length 3 gives the width of 7 "Z" characters, and length 10 gives 12.
                        pmtWidth = Val(e.Length)
                        If pmtWidth < 6 Then pmtWidth = 5
                        pmtWidth = UpgradeSupport.TextWidth(StrDup(CInt(pmtWidth + 2), "Z"), txtValue(0))
                    End If

                    'CHANGED - 4/8/2002: Delete spacing and use compute prompt width
                    'Width of actual prompt is variable name plus spaces

                    txtValue(PromptedVarCnt).Width = pmtWidth

                    'CHANGED - 4/9/2002: Use a drop down width based
                    'on above's prompt width
                    totSpcWdth = pmtWidth + cboValue(PromptedVarCnt).Height
                    ' The combo's height is added to leave room for its drop-down button. The same
                    ' is done for the picker below.
                    cboValue(PromptedVarCnt).DropDownWidth = totSpcWdth
                    cboValue(PromptedVarCnt).Width = totSpcWdth

                    dteValue(PromptedVarCnt).Width = txtValue(PromptedVarCnt).Width + dteValue(PromptedVarCnt).Height
                    promptWidth(PromptedVarCnt) = pmtWidth
                    pmtWidth = PixelsToTwipsX(pmtWidth)

                    totalWdth = PixelsToTwipsX(cboValue(PromptedVarCnt).Left) + pmtWidth + PixelsToTwipsX(2 * cboValue(PromptedVarCnt).Height) - FrameYwidth
                    totalWdth = totalWdth + ScrollBoxX
                    ' The form only grows, up to maxWidth in twips, to fit the widest entry. It
                    ' never shrinks below its starting width.
                    If totalWdth > totalFormWidth Then
                        If totalWdth < maxWidth Then
                            totalFormWidth = totalWdth
                        Else
                            totalFormWidth = maxWidth
                        End If
                    End If
                    '------------End of change---------------
                    'Prompt top
                    'CHANGED - 3-29-2002
                    'NOTE THAT Freespace is rounding off a large number here, maybe
                    'the decimal place of the lblPrompt.top -2?
                    i = PixelsToTwipsY(lblPrompt.Item(0).Top) + (PromptedVarCnt - 1) * (PixelsToTwipsY(chkSaveVals.Top) + PixelsToTwipsY(lblPrompt.Item(0).Height) * 2)
                    lblPrompt.Item(PromptedVarCnt).Top = TwipsToPixelsY(i)

                    'Item #1 Same as lbl but shifted by fraquetnFrameXwidth
                    lblSpacing.Item(PromptedVarCnt).Top = TwipsToPixelsY(i)

                    ' The entry controls sit FrameXwidth twips above the label's top.
                    txtValue.Item(PromptedVarCnt).Top = TwipsToPixelsY(i - FrameXwidth)
                    'ENABLED ON 4/3/2002 FOR ENUM COMPONENTS
                    Me.cboValue(PromptedVarCnt).Top = TwipsToPixelsY(i - FrameXwidth)
                    Me.dteValue(PromptedVarCnt).Top = TwipsToPixelsY(i - FrameXwidth)

                    If cboValue(PromptedVarCnt).Tag = "visible" Then
                        picExtHelp(PromptedVarCnt).Top = TwipsToPixelsY(PixelsToTwipsY(cboValue(PromptedVarCnt).Top) + (PixelsToTwipsY(cboValue(PromptedVarCnt).Height) - PixelsToTwipsY(picExtHelp(0).Height)) / 2)
                        ' A multi-select list keeps the combo only for its button. A drop-down
                        ' height of 1 leaves almost no list showing, and a read-only, borderless
                        ' text box covers the edit area but not the button, so the picked values
                        ' show as text.
                        If checkMulti(PromptedVarCnt) Then
                            cboValue(PromptedVarCnt).DropDownHeight = 1
                            cboValue(PromptedVarCnt).TabStop = False
                            With txtValue(PromptedVarCnt)
                                .ReadOnly = True
                                .BorderStyle = System.Windows.Forms.BorderStyle.None
                                .Height = cboValue(PromptedVarCnt).Height
                                .Top = cboValue(PromptedVarCnt).Top + (cboValue(PromptedVarCnt).Height - .Height) / 2
                                .Left = .Left + SystemInformation.BorderSize.Width * 4
                                .Width = cboValue(PromptedVarCnt).Width - cboValue(PromptedVarCnt).Height
                                .Visible = True
                                .Cursor = Cursors.Arrow
                                .BringToFront()
                            End With
                        End If
                    ElseIf dteValue(PromptedVarCnt).Tag = "visible" Then
                        picExtHelp(PromptedVarCnt).Top = TwipsToPixelsY(PixelsToTwipsY(dteValue(PromptedVarCnt).Top) + (PixelsToTwipsY(dteValue(PromptedVarCnt).Height) - PixelsToTwipsY(picExtHelp(0).Height)) / 2)
                    Else
                        picExtHelp(PromptedVarCnt).Top = TwipsToPixelsY(PixelsToTwipsY(txtValue(PromptedVarCnt).Top) + (PixelsToTwipsY(txtValue(PromptedVarCnt).Height) - PixelsToTwipsY(picExtHelp(0).Height)) / 2)
                    End If

                    'ADDED ON 2/21/2002
                    picExtHelp(PromptedVarCnt).Tag = e.ExtendedHelp

                    'Save tooltips
                    str = e.ExtendedHelp 'WCC-90
                    ' The tooltip reads as help text, a line break, then "NAME TYPE(LENGTH)". The
                    ' same text goes on all three controls because only one of them is shown.
                    If str <> "" Then str = str & vbNewLine
                    str = str & e.VariableName & " " & e.VariableTypeA & "(" & e.Length & ")"
                    Me.ToolTip1.SetToolTip(txtValue.Item(PromptedVarCnt), str)
                    Me.ToolTip1.SetToolTip(cboValue(PromptedVarCnt), str)
                    Me.ToolTip1.SetToolTip(dteValue(PromptedVarCnt), str)
                End If '---If InStr(UCase(tmpViewObj.sqlStmt), UCase(e.VariableName)) > 0 Then
            End If '----If UCase(e.PromptText) <> "*NOPROMPT" Then
        Next 'SEQUELvariable count


        'Loaded all controls
        'Define min window height
        Dim minHt As Integer = 0


        i = PixelsToTwipsY(lblPrompt.Item(0).Top) + PromptedVarCnt * (PixelsToTwipsY(chkSaveVals.Top) + PixelsToTwipsY(lblPrompt.Item(0).Height) * 2)
        minHt = TwipsToPixelsY(i)
        If PixelsToTwipsY(minHt) < newFrmHt Then
            'Max size = half of screen cheight
            minHt = TwipsToPixelsY(newFrmHt)
        End If
        ScreenBounds = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        ' The form height is capped at 66% of the primary screen's height.
        l = PixelsToTwipsY(ScreenBounds.Height) * 0.66
        m = PixelsToTwipsY(Me.Height) - PixelsToTwipsY(Me.ClientRectangle.Height) + PixelsToTwipsY(minHt) + PixelsToTwipsY(cmdCancel.Height) * 1.5
        'CHANGED - 4/8/2002
        m = PixelsToTwipsY(Me.Height - picPrompt.Height + minHt)
        'end change

        If m > l Then m = l

        If PromptedVarCnt > 0 Then
            newFrmHt = PixelsToTwipsY(lblPrompt.Item(1).Top) + PixelsToTwipsY(lblPrompt.Item(0).Height) * 2 + PixelsToTwipsY(cmdCancel.Height) + 3 * FrameYwidth + (PixelsToTwipsY(Me.Height) - PixelsToTwipsY(Me.ClientRectangle.Height))
        End If

        'THe maximum height allowd is half of screen height
        Me.Height = TwipsToPixelsY(m)
        ' The width is set only when it changed, which avoids a needless resize.
        If totalFormWidth <> PixelsToTwipsX(Me.Width) Then Me.Width = TwipsToPixelsX(totalFormWidth)
    End Sub

End Class
