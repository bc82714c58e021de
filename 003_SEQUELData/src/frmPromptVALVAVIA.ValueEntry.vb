' Drives value entry on a prompt form where every prompted variable, numbered 1 to PromptedVarCnt,
' has a text box, a combo box and a date picker sharing one index. LoadCboValues reads a
' variable's integrity rule to fill its combo and keep varData(index).Data in step with the combo
' items, picks a starting selection from the default or reprompt value, widens promptWidth and
' then calls the Resize handler so the controls are fitted again. Edits go through
' CheckPromptValue, which marks bad input red; ValidatePrompt turns red into a cancelled focus
' change. SetVariableValues copies the text boxes back into a SEQUEL object's variables, located
' through each text box's Tag.
Option Strict Off
Option Explicit On

Imports SequelParserInterop
Imports SEQUEL.Common.Utilities
Imports System.Drawing.ColorTranslator
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmPromptVALVAVIA
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Fits each prompt's controls to its promptWidth, or to the space left in picPrompt when
	''' promptWidth would not fit; a minimized form is skipped because its client area has no usable
	''' width.
	''' </summary>
	Private Sub frmPromptVALVAVIA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub


        ' Any error jumps to SubError, which logs it and ends the handler without rethrowing.
        On Error GoTo SubError

        Dim i As Integer
		Dim j As Integer
		Dim maxWidth As Integer
        Dim callerType As Short

        'UPGRADE_WARNING: picPrompt.ScaleWidth se actualizó a elemento de formulario picPrompt.ClientRectangle.Width. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CA311A31-25FE-49D9-AFA7-42B7D1C4614C"'
		maxWidth = picPrompt.ClientRectangle.Width - txtValue(0).Left - FrameXwidthPixels * 4
        picPrompt.HorizontalScroll.Visible = False

        ' The whole sizing pass runs twice over every prompt, and each pass reads the controls'
        ' current visibility.
        For i = 1 To 2
            For callerType = 1 To PromptedVarCnt
                ' Select Case True takes the first visible control in the order date, combo, text;
                ' if none is visible, j keeps the value from the previous prompt (0 on the first).
                Select Case True
                    Case dteValue(callerType).Visible = True
                        j = CInt(promptWidth(callerType) + VB6.PixelsToTwipsY(cboValue(PromptedVarCnt).Height) - FrameYwidth + ScrollBoxX)
                    Case cboValue(callerType).Visible = True
                        j = promptWidth(callerType)
                    Case txtValue(callerType).Visible = True
                        j = promptWidth(callerType)
                End Select

                ' When the width fits, combo and date picker get promptWidth plus their own height
                ' to leave room for the drop-down button; for example promptWidth 120 and combo
                ' height 21 give a 141 wide combo. Otherwise all three are clamped to maxWidth.
                If j <= maxWidth Then
                    txtValue(callerType).Width = promptWidth(callerType)
                    cboValue(callerType).Width = promptWidth(callerType) + cboValue(callerType).Height
                    dteValue(callerType).Width = promptWidth(callerType) + dteValue(callerType).Height
                Else
                    txtValue(callerType).Width = maxWidth
                    cboValue(callerType).Width = maxWidth
                    dteValue(callerType).Width = maxWidth
                End If
                If txtValue(callerType).Visible = True And dteValue(callerType).Visible = True Then
                    omitDate(callerType)
                End If

                ' For multi-select prompts the text box sits beside the combo, so it is made one
                ' combo-height narrower than the combo.
                If checkMulti(callerType) Then
                    txtValue(callerType).Width = cboValue(callerType).Width - cboValue(callerType).Height
                End If

            Next callerType
        Next i

        Exit Sub

' Logs the error number and description through VPConnector.DebugPrint.
SubError:
        Dim ErrorMsg As String = "frmPromptVALVAVIA_Resize error: " & Err.Number.ToString & " " & Err.Description
        VPConnector.DebugPrint(ErrorMsg, True)

    End Sub

	''' <summary>
	''' Only when DesignMode_Renamed is set is the "save values" checkbox copied into SaveVarVals;
	''' isLoaded is always cleared so other code sees the form as closed.
	''' </summary>
	Private Sub frmPromptVALVAVIA_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If DesignMode_Renamed Then
			If chkSaveVals.CheckState = System.Windows.Forms.CheckState.Checked Then
				SaveVarVals = True
			Else
				SaveVarVals = False
			End If
		End If
		Dim i As Short
		For i = PromptedVarCnt To 1 Step -1
        Next i
		isLoaded = False
	End Sub

	''' <summary>
	''' Shows the extended help text kept in the clicked picture's Tag, titled with the variable
	''' whose SEQUELvariables index is stored in the matching text box's Tag.
	''' </summary>
	Private Sub picExtHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picExtHelp.Click
        ' The control arrays share handlers; GetIndex maps the sender back to its array index,
        ' which is also the prompt number.
        Dim Index As Short = picExtHelp.GetIndex(eventSender)
        With picExtHelp(Index)
            Dim msgText As String = CStr(.Tag)
            Dim MsgTitl As String = "Extended Help for variable " & tmpViewObj.SEQUELvariables.Item(Val(txtValue(Index).Tag)).VariableName

            safeMsgBox(msgText, MsgBoxStyle.Information, MsgTitl, Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)

            .Tag = msgText
        End With
	End Sub

	''' <summary>
	''' Builds the drop-down list for one prompt from its integrity rule. Nothing happens when the
	''' rule is empty, contains NOT VALUES, or has neither VALUES( nor DBLIST(. Combo items and
	''' varData(cboValueIndex).Data are read by the same index throughout, so they must be kept
	''' aligned.
	''' </summary>
	Public Sub LoadCboValues(ByRef promptVar As SEQUELvariable, ByRef cboValueIndex As Short)

        ' With Resume Next, a failing statement is skipped and the method carries on with the next
        ' one.
        On Error Resume Next

        Dim j As Short
		Dim i As Short
		Dim jstr As String
		Dim ic As String
		Dim s As String
		Dim k As Short
		Dim data As Object
		Dim omitPos As Integer
		Dim useDB As Boolean
		Dim newItemIndex As Short
		Dim tmpStr As String
		Dim tmpVar As Object
		Dim omitBeginEnd As Short
		Dim tmpStr1 As String
		Dim matched As Boolean
		Dim itemsReturned As Short
		Dim allowBlank As Boolean
		Dim cboV As String
		Dim checkOmit As Boolean
		Dim omitItemIndex As Short
        'UPGRADE_NOTE: tbox se actualizó a tbox_Renamed. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim tbox_Renamed As Single
		Dim pos2 As Single
		Dim tmpF As Single
        'UPGRADE_NOTE: maxLeft se actualizó a maxLeft_Renamed. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim maxLeft_Renamed As Single

		' Except for Qstring and Expr variables the rule is upper-cased, so list values cut from
		' it are upper case too.
		s = promptVar.IntegrityRule
		If promptVar.VariableType <> SEQUELvariable.ValidVariableTypes.Qstring And promptVar.VariableType <> SEQUELvariable.ValidVariableTypes.Expr Then
			s = UCase(s)
		End If
		If Len(Trim(s)) > 0 Then 'we have an integrity rule
            ' Keywords are searched in tmpStr1 but the values are cut from s at the same
            ' positions, so the two strings must line up character for character.
            tmpStr1 = ClearQuotedStrings(s, "", False, True)
			'do we have a subselect (yuck!)
			If InStr(1, tmpStr1, "NOT VALUES", CompareMethod.Text) > 0 Then
				Exit Sub
			End If

			'Only picking value that are first in the list

            If InStr(1, tmpStr1, "SPCVAL", CompareMethod.Text) > 0 Then
                ' SPCVAL items are kept in tmpVar and appended to the list further down.
                tmpVar = promptVar.getSPCVALlist()
            End If

            ' k is moved to the first character after the open parenthesis: "VALUES(" at position
            ' 1 gives k = 8, "VALUES (" at 1 gives k = 9.
            k = InStr(UCase(tmpStr1), "VALUES(")
            If k = 0 Then
                k = InStr(UCase(tmpStr1), "VALUES (")
                If k <> 0 Then
                    k = k + 8
                End If
            Else
                k = k + 7
            End If
            ' DBLIST gets the same treatment and also sets useDB, which routes the arguments to
            ' getListFromView instead of a plain split.
            If k = 0 Then 'we are prompted from a dblist
                k = InStr(UCase(tmpStr1), "DBLIST(")
                If k = 0 Then
                    k = InStr(UCase(tmpStr1), "DBLIST (")
                    If k <> 0 Then
                        k = k + 8
                        useDB = True
                    End If
                Else
                    k = k + 7
                    useDB = True
                End If
            End If
            ' k is at least 8 whenever a keyword was found. Depth starts at 1 and the loop stops
            ' on the matching close parenthesis, so nested parentheses stay inside. For
            ' VALUES(A,B,C) the close is at 13 and Mid(s, 8, 5) gives "A,B,C".
            If k > 7 Then
                omitBeginEnd = 1
                For i = k To Len(tmpStr1)
                    Select Case safeMid(tmpStr1, i, 1)
                        Case ")"
                            omitBeginEnd = omitBeginEnd - 1
                        Case "("
                            omitBeginEnd = omitBeginEnd + 1
                    End Select
                    If omitBeginEnd = 0 Then
                        Exit For
                    End If
                Next i
                ic = Mid(s, k, i - k)
                ' Collapsing ", " lets the split items come out without a leading space.
                ic = Replace(ic, ", ", ",")
                If useDB Then 'STM5 DB List driven prompt
                    ' At most three comma parts are passed to getListFromView, which returns the
                    ' list; Data is reset to one element first.
                    data = Split(ic, ",", 3)
                    varData(cboValueIndex).DBlistFlag = True
                    ReDim varData(cboValueIndex).Data(0)
                    data = getListFromView(data, cboValueIndex)
                Else
                    data = Split(ic, ",")
                End If

                ' Each SPCVAL item goes into data and Data at the same new index, keeping both
                ' arrays aligned with the combo items added below.
                If safeUbound(tmpVar) > 0 Then
                    For i = 0 To UBound(tmpVar)
                        itemsReturned = CShort(UBound(data) + 1)
                        ReDim Preserve data(itemsReturned)
                        data(itemsReturned) = tmpVar(i)
                        ReDim Preserve varData(cboValueIndex).Data(itemsReturned)
                        varData(cboValueIndex).Data(itemsReturned) = tmpVar(i)
                    Next
                End If

                matched = False

                ' cboV holds the run-time default after getSpecialVal; tmpStr1 is reused for the
                ' reprompt value.
                cboV = getSpecialVal(tmpViewObj.ObjectSystem, promptVar.DefaultValueRunTime(False))
                tmpStr1 = promptVar.RepromptValue

                ' For single-select Qstring prompts the quotes are dropped so both values compare
                ' with unquoted list items.
                If Not checkMulti(cboValueIndex) Then
                    If promptVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                        cboV = StripQuotes(cboV)
                        tmpStr1 = StripQuotes(tmpStr1)
                    End If
                End If

                ' A reprompt value equal to the default is cleared, leaving the default as the
                ' only thing to match.
                If cboV = tmpStr1 Then
                    tmpStr1 = ""
                End If
                tmpStr = StripQuotes(cboV)
                ' A quoted default made only of spaces is shown as "(blank)"; MaxLength is raised
                ' to 7 so that seven-character label fits.
                If UpgradeSupport.lenb(tmpStr) > 0 And UpgradeSupport.lenb(Trim(StripQuotes(cboV))) = 0 Then
                    cboV = "(blank)"

                    If txtValue(cboValueIndex).MaxLength < 7 Then
                        txtValue(cboValueIndex).MaxLength = 7
                    End If
                End If

                'Gather ALL of the Return Values (DB2 & Hard Coded)
                For j = 0 To UBound(data)
                    jstr = RTrim(CStr(data(j)))
                    ' The combo index returned here is used to read varData.Data, so the combo's
                    ' item count must equal the data position at that point.
                    newItemIndex = CShort(cboValue(cboValueIndex).Items.Add(stripQuotesIfNeeded(jstr, cboValueIndex)))

                    'Changing some error messages so they cannot be selected.
                    'Added two more checks so all of the non-return values cannot be selected.
                    If jstr = "<No Values Returned>" Then
                        VB6.SetItemData(cboValue(cboValueIndex), newItemIndex, 0)

                        If txtValue(cboValueIndex).MaxLength < 20 Then
                            txtValue(cboValueIndex).MaxLength = 20
                        End If
                    End If

                    tmpStr = UCase(stripQuotesIfNeeded(jstr, cboValueIndex))

                    ' Numeric list items are unformatted before they are compared with the
                    ' default.
                    If promptVar.VariableType = SEQUELvariable.ValidVariableTypes.Number Then
                        tmpStr = unformatNumericVal(tmpStr)
                    End If

                    ' The first item matching the default, or a non-empty reprompt value, is
                    ' selected; multi-select prompts never select here.
                    If Not matched Then
                        If UCase(cboV) = tmpStr Or (UCase(tmpStr1) = tmpStr And UpgradeSupport.lenb(tmpStr1) > 0) Then
                            If Not checkMulti(cboValueIndex) Then
                                cboValue(cboValueIndex).SelectedIndex = newItemIndex
                                matched = True
                            End If
                        End If
                    End If

                    ' Failing that, the parallel Data entry at the same index is compared the same
                    ' way.
                    If Not matched Then
                        If safeUbound((varData(cboValueIndex).Data)) > 0 Then
                            tmpStr = UCase(RTrim(stripQuotesIfNeeded(varData(cboValueIndex).Data(newItemIndex), cboValueIndex)))
                            If UCase(cboV) = tmpStr Or (UCase(tmpStr1) = tmpStr And UpgradeSupport.lenb(tmpStr1) > 0) Then
                                If Not checkMulti(cboValueIndex) Then
                                    cboValue(cboValueIndex).SelectedIndex = newItemIndex
                                    matched = True
                                End If
                            End If
                        End If
                    End If
                Next j

                '---------- Handling omits in the default
                '           Can an Omit be put in the DEFAULT? Yes, causes a blank selection
                '           Don't know how to handle it, but added this code in anyway
                '---------- If the user sets Omit Trailing or Omit Leading for the prompt...
                '           This code will add the OMIT etc. to the list and select it

                'Works! But needs to accommodate LEADING AND TRAILING
                If promptVar.VariableValue = Nothing Then
                    'StrComp Returns: 0 equal, 1/-1 not equal
                    If UpgradeSupport.lenb(promptVar.OmitLeading) > 0 Or UpgradeSupport.lenb(promptVar.OmitTrailing) > 0 Then
                        ' When the variable has no value and an omit-leading or omit-trailing
                        ' option is set, one extra entry is added: the default itself when it is
                        ' *OMIT, *ALL or *ANY, otherwise "*OMIT". It is selected only for
                        ' single-select prompts that found no match.
                        If UpgradeSupport.lenb(promptVar.DefaultValueRunTime(False)) > 0 Then
                            s = RTrim(UCase(stripQuotesIfNeeded(promptVar.DefaultValueRunTime(False), cboValueIndex)))
                            Select Case True
                                Case StrComp(s, "*OMIT", CompareMethod.Text) = 0, StrComp(s, "*ALL", CompareMethod.Text) = 0, StrComp(s, "*ANY", CompareMethod.Text) = 0
                                    omitItemIndex = CShort(cboValue(cboValueIndex).Items.Add(s))
                                    checkOmit = True
                                    omitPos = omitItemIndex
                                Case Else
                                    omitItemIndex = CShort(cboValue(cboValueIndex).Items.Add("*OMIT"))
                                    checkOmit = True
                                    omitPos = omitItemIndex
                            End Select
                        Else
                            omitItemIndex = CShort(cboValue(cboValueIndex).Items.Add("*OMIT"))
                            checkOmit = True
                            omitPos = omitItemIndex
                        End If

                        If Not checkMulti(cboValueIndex) Then
                            If Not matched Then
                                cboValue(cboValueIndex).SelectedIndex = omitItemIndex
                                txtValue(cboValueIndex).Text = cboValue(cboValueIndex).Text
                            End If
                        End If
                    End If
                End If
                'End of *OMIT Insert

                If Not varData(cboValueIndex).Data Is Nothing Then
                    ' Copies combo items from the current last Data index up to the end of the
                    ' list into Data, so Data covers every entry, including the one just added.
                    itemsReturned = CShort(UBound(varData(cboValueIndex).Data))
                    For j = itemsReturned To cboValue(cboValueIndex).Items.Count - 1
                        ReDim Preserve varData(cboValueIndex).Data(j)
                        varData(cboValueIndex).Data(j) = cboValue(cboValueIndex).Items.Item(j)
                    Next
                End If

                ' Multi-select prompts fill the text box from the reprompt value, else the current
                ' value, else the default; a successful setupMultiselectList counts as a match.
                If Not checkMulti(cboValueIndex) Then
                Else
                    If UpgradeSupport.lenb(tmpStr1) > 0 Then
                        txtValue(cboValueIndex).Text = tmpStr1
                    Else
                        If promptVar.VariableValue.Length > 0 Then
                            txtValue(cboValueIndex).Text = promptVar.VariableValue
                        Else
                            txtValue(cboValueIndex).Text = cboV
                        End If
                    End If
                    If setupMultiselectList(cboValueIndex) Then 'IF MULTI...then set up the multiselect list
                        matched = True
                    End If
                End If
                ' With nothing selected, a non-empty default (and no omit entry) is added as a new
                ' item and selected, and item 0's ItemData records its index.
                If cboValue(cboValueIndex).SelectedIndex = -1 And Not matched Then
                    allowBlank = False
                    tmpStr = stripQuotesIfNeeded(promptVar.DefaultValueRunTime(False), cboValueIndex)

                    If UpgradeSupport.lenb(tmpStr) > 0 Then
                        allowBlank = True
                    End If


                    If allowBlank And Not checkOmit Then
                        ' For a multi-select default that contains a comma no item is added, and
                        ' newItemIndex still holds the index from the last item added earlier.
                        If checkMulti(cboValueIndex) And InStr(promptVar.DefaultValueRunTime(False), ",") > 0 Then
                        Else
                            newItemIndex = CShort(cboValue(cboValueIndex).Items.Add(stripQuotesIfNeeded(getSpecialVal(tmpViewObj.ObjectSystem, promptVar.DefaultValueRunTime(False)), cboValueIndex)))
                            itemsReturned = newItemIndex
                            ReDim Preserve varData(cboValueIndex).Data(itemsReturned)
                            varData(cboValueIndex).Data(itemsReturned) = cboValue(cboValueIndex).Items.Item(itemsReturned)
                        End If
                        cboValue(cboValueIndex).SelectedIndex = newItemIndex
                        VB6.SetItemData(cboValue(cboValueIndex), 0, newItemIndex)
                    Else
                        ' Otherwise the omit entry or the first item is selected; without an omit
                        ' entry the text box gets the first value, taken from Data for DB lists.
                        If checkOmit Then
                            cboValue(cboValueIndex).SelectedIndex = omitPos
                        Else
                            cboValue(cboValueIndex).SelectedIndex = 0
                        End If
                        If Not checkOmit Then
                            If varData(cboValueIndex).DBlistFlag Then
                                jstr = RTrim(varData(cboValueIndex).Data(0))
                                s = stripQuotesIfNeeded(jstr, cboValueIndex)
                            Else
                                s = cboValue(cboValueIndex).Items.Item(0)
                            End If

                            s = RTrim(s)
                            ' An empty or "(blank)" first value becomes a single space, the same
                            ' form SetVariableValues produces.
                            If String.IsNullOrEmpty(s.Trim) Or StrComp(s, "(blank)", CompareMethod.Text) = 0 Then
                                s = " "
                            End If

                            ' In multi-select lists with quoted data, a value that is not a
                            ' special value is wrapped in goodQ.
                            If checkMulti(cboValueIndex) And listDataQuoted(cboValueIndex) Then
                                If Not promptVar.isSpecialValue(s) Then
                                    s = goodQ & s & goodQ
                                End If
                            End If

                            txtValue(cboValueIndex).Text = s
                        End If

                    End If

                End If
                ' The combo is shown; single-select prompts hide the text box because the combo
                ' carries the value, while multi-select keeps both visible.
                cboValue(cboValueIndex).Tag = "visible"
                If checkMulti(cboValueIndex) = False Then
                    txtValue(cboValueIndex).Visible = False
                End If
                cboValue(cboValueIndex).Visible = True
                cboValue(cboValueIndex).Tag = "visible"
                If Not checkMulti(cboValueIndex) And txtValue(cboValueIndex).Text = "" Then
                    txtValue(cboValueIndex).Text = cboValue(cboValueIndex).Text
                End If

                ' Combo width is the widest item text in the first text box's font, never less
                ' than "XXXX", plus two combo heights, plus one more for multi-select. promptWidth
                ' only ever grows.
                cboValuesWidth = UpgradeSupport.TextWidth("XXXX", txtValue(0))

                For i = 1 To cboValue.UBound()
                    For j = 0 To cboValue(cboValueIndex).Items.Count - 1
                        tmpStr = cboValue(cboValueIndex).Items(j).ToString
                        tmpF = UpgradeSupport.TextWidth(tmpStr, txtValue(0))
                        If tmpF > cboValuesWidth Then
                            cboValuesWidth = tmpF
                        End If
                    Next j
                Next i
                cboValuesWidth = cboValuesWidth + cboValue(cboValueIndex).Height * 2
                If checkMulti(cboValueIndex) Then
                    cboValuesWidth = cboValuesWidth + cboValue(cboValueIndex).Height
                End If
                If cboValuesWidth > promptWidth(cboValueIndex) Then
                    promptWidth(cboValueIndex) = CInt(cboValuesWidth)
                End If

                ' pos2 is the right edge in twips that the widened combo would need; the form
                ' width is changed only when maxLeft_Renamed differs from the current width.
                tbox_Renamed = VB6.PixelsToTwipsX(cboValuesWidth)
                pos2 = VB6.PixelsToTwipsX(cboValue(PromptedVarCnt).Left) + tbox_Renamed + VB6.PixelsToTwipsX(2 * cboValue(PromptedVarCnt).Height) - FrameYwidth
                pos2 = pos2 + ScrollBoxX
                maxLeft_Renamed = VB6.PixelsToTwipsX(Me.Width)
                If pos2 > maxLeft_Renamed Then
                    If pos2 < maxWidth Then
                        maxLeft_Renamed = pos2
                    Else
                        maxLeft_Renamed = maxWidth
                    End If
                End If

                If maxLeft_Renamed <> VB6.PixelsToTwipsX(Me.Width) Then
                    Me.Width = CInt(VB6.TwipsToPixelsX(maxLeft_Renamed))
                End If

                ' Calls the Resize handler directly so the enlarged promptWidth is applied at
                ' once.
                frmPromptVALVAVIA_Resize(Me, New System.EventArgs())
            End If
        End If

        Exit Sub

SubError:
        Dim ErrorMsg As String = "frmPromptVALVAVIA_LoadCboValues error: " & Err.Number.ToString & " " & Err.Description

        VPConnector.DebugPrint(ErrorMsg, True)

    End Sub

	''' <summary>
	''' Writes every prompt's entry into the matching variable of vSEQUELobject and, by default,
	''' logs each value.
	''' </summary>
	Public Sub SetVariableValues(ByRef vSEQUELobject As SEQUELobject, Optional ByVal LogIt As Boolean = True)
		Dim strTMP As String
		Dim i As Short

		For i = 1 To PromptedVarCnt
			' A visible date picker overrides the text box: an empty date becomes "*OMIT",
			' otherwise the formatted date is written into the text box, which is then read as the
			' value.
			If dteValue(i).Visible = True Then
				If dteValue(i).Value = Nothing Then
					txtValue(i).Text = "*OMIT"
				Else
					txtValue(i).Text = OutDateFormat(dteValue(i))
				End If
			End If
			strTMP = txtValue(i).Text
			' Turns the "(blank)" label from LoadCboValues back into a single space.
			If StrComp(strTMP, "(blank)", CompareMethod.Text) = 0 Then
				strTMP = " "
			End If

			' The Tag holds a SEQUELvariables index. The type is read from tmpViewObj but the
			' value is written to vSEQUELobject at the same index, so both must list their
			' variables in the same order.
			Dim vv As SEQUELvariable = tmpViewObj.SEQUELvariables.Item(Val(txtValue(i).Tag))

            If vv.VariableType = SEQUELvariable.ValidVariableTypes.Number Then
                ' Only numeric text is cleaned: with "$" and "," as the symbols, "$1,234.50"
                ' becomes "1234.50".
                If IsNumeric(strTMP) Then
                    strTMP = Replace(strTMP, VPConnector.Connections.PCcurrencySymbol, "")
                    strTMP = Replace(strTMP, VPConnector.Connections.DigitGroupingSymbol, "")
                End If
            ElseIf vv.VariableType = SEQUELvariable.ValidVariableTypes.Qstring Then
                ' Qstring values go through fixQstringVal unless they are special values.
                If Not vv.isSpecialValue(strTMP) Then strTMP = fixQstringVal(strTMP)
            End If


            vSEQUELobject.SEQUELvariables.Item(Val(txtValue(i).Tag)).VariableValue = strTMP
            If LogIt = True Then
                Dim LogIt1 As String = String.Format("frmPromptVALVAVIA_SetVariableValues: variable {0} = [{1}]", vSEQUELobject.SEQUELvariables.Item(Val(txtValue(i).Tag)).VariableName, strTMP)
                VPConnector.DebugPrint(LogIt1, True)
            End If
        Next i

	End Sub

    ''' <summary>
    ''' Re-entry guard for TextChanged, set while CheckPromptValue runs from there.
    ''' </summary>
    Dim cj As Boolean

    Private Sub txtValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtValue.TextChanged
        Dim Index As Short = txtValue.GetIndex(eventSender)

        If cj = True Then
            Exit Sub
        End If

        ' Only text changed while the box has focus is checked, and without a message box, so
        ' values set by code are not validated here.
        If Me.ActiveControl Is txtValue(Index) Then
            cj = True
            Call Me.CheckPromptValue(Index, False)
        End If
        ' The guard is cleared even when no check ran.
        cj = False
    End Sub

    ''' <summary>
    ''' Entering the text box moves focus on to a visible date picker; otherwise all text is
    ''' selected so typing replaces it.
    ''' </summary>
    Private Sub txtValue_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtValue.Enter
        Dim Index As Short = txtValue.GetIndex(eventSender)
        If dteValue(Index).Visible = True Then
            dteValue(Index).Focus()
        Else
            txtValue(Index).SelectionStart = 0
            txtValue(Index).SelectionLength = Len(txtValue(Index).Text)
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases each typed character when checkUpperCase is set for this prompt; a zero
    ''' character is marked handled so it is not inserted.
    ''' </summary>
    Private Sub txtValue_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txtValue.GetIndex(eventSender)
        If checkUpperCase(Index) = True Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving any text box re-runs resolveDBlistDependencies.
    ''' </summary>
    Private Sub txtValue_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtValue.Leave
        Dim Index As Short = txtValue.GetIndex(eventSender)
        Call resolveDBlistDependencies()
    End Sub

    ''' <summary>
    ''' Validating is cancelled, which keeps focus in the box, when ValidatePrompt reports bad
    ''' input.
    ''' </summary>
    Private Sub txtValue_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtValue.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Index As Short = txtValue.GetIndex(eventSender)

        ValidatePrompt(Index, Cancel)

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Runs the check with a message and treats a red fore colour as failure, so the colour is the
    ''' only signal passed back from CheckPromptValue.
    ''' </summary>
    Sub ValidatePrompt(ByRef Index As Short, ByRef Cancel As Boolean)
		On Error Resume Next
        Call Me.CheckPromptValue(Index, True)
        If System.Drawing.ColorTranslator.ToOle(txtValue(Index).ForeColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
            Cancel = True
        End If
	End Sub

    ''' <summary>
    ''' ValidateInput puts any problem text in sMsg. If there is a problem the box turns red, a
    ''' message is shown when Msg is set, and focus returns to the box; otherwise the colour is
    ''' restored.
    ''' </summary>
    Public Sub CheckPromptValue(ByRef Index As Short, ByRef Msg As Boolean)
        Dim sMsg As String = ""
        ValidateInput(Index, sMsg)
        If Not String.IsNullOrEmpty(sMsg) Then
            txtValue(Index).ForeColor = Color.Red
            If Msg Then
                Dim msgResult As Short
                msgResult = safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "Prompt Error", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            End If
            txtValue(Index).Focus()
        Else
            ' &H80000008 is the OLE system colour for window text, so a valid entry goes back to
            ' the normal text colour.
            txtValue(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000008)
        End If
    End Sub

End Class
