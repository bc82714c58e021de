' Shows a dialog that asks for variable values before a view's SQL runs. Each prompted variable
' has one slot in txtValue, cboValue and dteValue, and the txtValue entry holds the value that is
' finally applied. Combo and date handlers copy the user's choice into the matching text box, and
' most of them then call resolveDBlistDependencies so that dependent lists refresh. OK validates
' every prompt, writes the values into tmpViewObj, clears CanceledPrompt and closes. Show SQL does
' the same validation and write without committing, and temporarily swaps the view's SQL text
' while ASCVPfrm is shown.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form

    '*****************************************
    '* VALVAVIA - AutoSelect Custom Value Prompt
    '*****************************************
    'UPGRADE_WARNING: Lower bound of array dteValue was changed from 0 to 1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE6-4CBB-47D6-B984-09A88919339D"'
    'UPGRADE_WARNING: Lower bound of array varData was changed from 0 to 1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE6-4CBB-47D6-B984-09A88919339D"'

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPromptVALVAVIA))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdShowSQL = New System.Windows.Forms.Button()
        Me.picWindow = New System.Windows.Forms.Panel()
        Me.picPrompt = New System.Windows.Forms.Panel()
        Me._cboValue_0 = New System.Windows.Forms.ComboBox()
        Me.chkSaveVals = New System.Windows.Forms.CheckBox()
        Me._picExtHelp_0 = New System.Windows.Forms.PictureBox()
        Me._txtValue_0 = New System.Windows.Forms.TextBox()
        Me._lblPrompt_0 = New System.Windows.Forms.Label()
        Me._lblSpacing_0 = New System.Windows.Forms.Label()
        Me.cboValue = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.cmdMultiCombo = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.lblPrompt = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblSpacing = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.picExtHelp = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.txtValue = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.picWindow.SuspendLayout()
        Me.picPrompt.SuspendLayout()
        CType(Me._picExtHelp_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMultiCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrompt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExtHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDefault
        '
        Me.cmdDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDefault.BackColor = System.Drawing.Color.Transparent
        Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefault.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefault.Location = New System.Drawing.Point(206, 138)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefault.Size = New System.Drawing.Size(81, 25)
        Me.cmdDefault.TabIndex = 2
        Me.cmdDefault.Text = "&OK"
        Me.cmdDefault.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(290, 138)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdShowSQL
        '
        Me.cmdShowSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdShowSQL.BackColor = System.Drawing.Color.Transparent
        Me.cmdShowSQL.CausesValidation = False
        Me.cmdShowSQL.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowSQL.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowSQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowSQL.Location = New System.Drawing.Point(12, 139)
        Me.cmdShowSQL.Name = "cmdShowSQL"
        Me.cmdShowSQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowSQL.Size = New System.Drawing.Size(108, 25)
        Me.cmdShowSQL.TabIndex = 1
        Me.cmdShowSQL.Text = "&Show SQL"
        Me.cmdShowSQL.UseVisualStyleBackColor = False
        Me.cmdShowSQL.Visible = False
        '
        'picWindow
        '
        Me.picWindow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picWindow.BackColor = System.Drawing.SystemColors.Control
        Me.picWindow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picWindow.Controls.Add(Me.picPrompt)
        Me.picWindow.Cursor = System.Windows.Forms.Cursors.Default
        Me.picWindow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picWindow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picWindow.Location = New System.Drawing.Point(0, 0)
        Me.picWindow.Name = "picWindow"
        Me.picWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picWindow.Size = New System.Drawing.Size(393, 135)
        Me.picWindow.TabIndex = 0
        '
        'picPrompt
        '
        Me.picPrompt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPrompt.AutoScroll = True
        Me.picPrompt.BackColor = System.Drawing.Color.Transparent
        Me.picPrompt.Controls.Add(Me._cboValue_0)
        Me.picPrompt.Controls.Add(Me.chkSaveVals)
        Me.picPrompt.Controls.Add(Me._picExtHelp_0)
        Me.picPrompt.Controls.Add(Me._txtValue_0)
        Me.picPrompt.Controls.Add(Me._lblPrompt_0)
        Me.picPrompt.Controls.Add(Me._lblSpacing_0)
        Me.picPrompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPrompt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPrompt.Location = New System.Drawing.Point(0, 0)
        Me.picPrompt.Name = "picPrompt"
        Me.picPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPrompt.Size = New System.Drawing.Size(389, 131)
        Me.picPrompt.TabIndex = 1
        '
        '_cboValue_0
        '
        Me._cboValue_0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cboValue_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboValue_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboValue_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboValue_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboValue_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboValue.SetIndex(Me._cboValue_0, CType(0, Short))
        Me._cboValue_0.Location = New System.Drawing.Point(204, 8)
        Me._cboValue_0.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me._cboValue_0.Name = "_cboValue_0"
        Me._cboValue_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboValue_0.Size = New System.Drawing.Size(164, 22)
        Me._cboValue_0.TabIndex = 3
        Me._cboValue_0.Visible = False
        '
        'chkSaveVals
        '
        Me.chkSaveVals.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaveVals.CausesValidation = False
        Me.chkSaveVals.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveVals.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveVals.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveVals.Location = New System.Drawing.Point(20, 12)
        Me.chkSaveVals.Name = "chkSaveVals"
        Me.chkSaveVals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveVals.Size = New System.Drawing.Size(221, 18)
        Me.chkSaveVals.TabIndex = 0
        Me.chkSaveVals.TabStop = False
        Me.chkSaveVals.Text = "S&ave these values as design time values"
        Me.chkSaveVals.UseVisualStyleBackColor = False
        Me.chkSaveVals.Visible = False
        '
        '_picExtHelp_0
        '
        Me._picExtHelp_0.BackColor = System.Drawing.SystemColors.Control
        Me._picExtHelp_0.Cursor = System.Windows.Forms.Cursors.Help
        Me._picExtHelp_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._picExtHelp_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picExtHelp_0.Image = My.Resources.Resources._picExtHelp_0_16
        Me.picExtHelp.SetIndex(Me._picExtHelp_0, CType(0, Short))
        Me._picExtHelp_0.Location = New System.Drawing.Point(3, 8)
        Me._picExtHelp_0.Name = "_picExtHelp_0"
        Me._picExtHelp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picExtHelp_0.Size = New System.Drawing.Size(16, 16)
        Me._picExtHelp_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._picExtHelp_0.TabIndex = 12
        Me._picExtHelp_0.TabStop = False
        Me._picExtHelp_0.Visible = False
        '
        '_txtValue_0
        '
        Me._txtValue_0.AcceptsReturn = True
        Me._txtValue_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtValue_0.CausesValidation = False
        Me._txtValue_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtValue_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtValue_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtValue.SetIndex(Me._txtValue_0, CType(0, Short))
        Me._txtValue_0.Location = New System.Drawing.Point(204, 8)
        Me._txtValue_0.MaxLength = 0
        Me._txtValue_0.Name = "_txtValue_0"
        Me._txtValue_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtValue_0.Size = New System.Drawing.Size(129, 20)
        Me._txtValue_0.TabIndex = 1
        Me._txtValue_0.Text = "txtValue"
        Me._txtValue_0.Visible = False
        '
        '_lblPrompt_0
        '
        Me._lblPrompt_0.AutoSize = True
        Me._lblPrompt_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrompt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrompt_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrompt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrompt.SetIndex(Me._lblPrompt_0, CType(0, Short))
        Me._lblPrompt_0.Location = New System.Drawing.Point(20, 12)
        Me._lblPrompt_0.Name = "_lblPrompt_0"
        Me._lblPrompt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrompt_0.Size = New System.Drawing.Size(50, 14)
        Me._lblPrompt_0.TabIndex = 1
        Me._lblPrompt_0.Text = "lblPrompt"
        Me._lblPrompt_0.Visible = False
        '
        '_lblSpacing_0
        '
        Me._lblSpacing_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblSpacing_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSpacing_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSpacing_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpacing.SetIndex(Me._lblSpacing_0, CType(0, Short))
        Me._lblSpacing_0.Location = New System.Drawing.Point(60, 12)
        Me._lblSpacing_0.Name = "_lblSpacing_0"
        Me._lblSpacing_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSpacing_0.Size = New System.Drawing.Size(181, 17)
        Me._lblSpacing_0.TabIndex = 2
        Me._lblSpacing_0.Text = ".  .  .  .  .  .  .  .  .  .  .  .  .  .  .  .  ."
        Me._lblSpacing_0.Visible = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmPromptVALVAVIA
        '
        Me.AcceptButton = Me.cmdDefault
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(393, 166)
        Me.Controls.Add(Me.cmdDefault)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdShowSQL)
        Me.Controls.Add(Me.picWindow)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "128")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(144, 127)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(350, 200)
        Me.Name = "frmPromptVALVAVIA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutoPrompt"
        Me.picWindow.ResumeLayout(False)
        Me.picPrompt.ResumeLayout(False)
        Me.picPrompt.PerformLayout()
        CType(Me._picExtHelp_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMultiCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrompt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExtHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    ''' <summary>
    ''' GetIndex maps the sender to its prompt index, which is shared with txtValue and varData;
    ''' prompts for which checkMulti returns True are left alone.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        Dim varValue As String
        Dim arrIdx As Short
        Dim myIdx As Short
        arrIdx = Me.cboValue.GetIndex(sender)

        If Not checkMulti(arrIdx) Then
            varValue = cboValue(arrIdx).Text

            If cboValue(arrIdx).Visible Then
                'OK - if not combo or edit - must be a list
                If varData(CType(arrIdx, Integer)).DBlistFlag Then
                    If Val(GetItemData(cboValue(arrIdx), cboValue(arrIdx).SelectedIndex)) > 0 Then
                        myIdx = System.Convert.ToInt16(cboValue(arrIdx).SelectedIndex)
                    Else
                        If cboValue(arrIdx).SelectedIndex = 0 Then
                        Else
                            myIdx = System.Convert.ToInt16(cboValue(arrIdx).SelectedIndex)
                        End If
                    End If

                    ' If myIdx is past the end of Data, varValue keeps the combo's display text.
                    If myIdx <= UBound(varData(arrIdx).Data) Then
                        varValue = StripQuotes(RTrim(varData(arrIdx).Data(myIdx)))
                    Else
                        'should never happen
                    End If
                Else
                End If

                ' Compare mode 1 is a text comparison, so "(blank)" matches in any case and
                ' becomes a single space.
                If StrComp(varValue, "(blank)", 1) = 0 Then
                    varValue = " "
                End If
                txtValue(arrIdx).Text = varValue

                ' This handler refreshes dependent DB lists after every selection change.
                resolveDBlistDependencies()

            End If
        End If
    End Sub
    '
    Private Sub cboValue_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboValue.TextChanged
        ' Maps the list position to Data the same way as the selection handler, but it fires on
        ' text change and does not resolve dependencies.
        Dim Index As Short = Me.cboValue.GetIndex(eventSender)
        Dim varValue As String
        Dim myIdx As Short
        varValue = cboValue(Index).Text

        If cboValue(Index).Visible Then
            If checkMulti(CType(Index, Integer)) Then
                Exit Sub
            End If
            'OK - if not combo or edit - must be a list
            If varData(CType(Index, Integer)).DBlistFlag Then
                If GetItemData(cboValue(Index), cboValue(Index).SelectedIndex) > 0 Then
                    myIdx = System.Convert.ToInt16(cboValue(Index).SelectedIndex)
                Else
                    ' Row 0 without item data leaves myIdx at 0.
                    If cboValue(Index).SelectedIndex = 0 Then

                    Else
                        myIdx = System.Convert.ToInt16(cboValue(Index).SelectedIndex)
                    End If
                End If

                If myIdx <= UBound(varData(Index).Data) Then
                    varValue = StripQuotes(RTrim(varData(Index).Data(myIdx)))
                Else
                    'should never happen
                End If
            End If


            If StrComp(varValue, "(blank)", 1) = 0 Then
                varValue = " "
            End If

            txtValue(Index).Text = varValue
        End If

    End Sub


    ''' <summary>
    ''' Unlike the other combo handlers, a positive item data value is used directly as the Data
    ''' index rather than the row position. For example, item data 7 on row 2 reads Data(7).
    ''' </summary>
    Private Sub cboValue_DropClose(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboValue.DropDownClosed
        Dim Index As Short = Me.cboValue.GetIndex(eventSender)
        Dim varValue As String
        Dim myIdx As Short
        varValue = cboValue(Index).Text
        If cboValue(Index).Visible Then
            ' An empty list has nothing to resolve, so the handler leaves before touching
            ' txtValue.
            If cboValue(Index).Items.Count = 0 Then
                Exit Sub
            End If

            If Not checkMulti(CType(Index, Integer)) Then

                varValue = cboValue(Index).Text

                ' SelectedIndex -1 means no row was picked, so the combo text is copied unchanged.
                If cboValue(Index).SelectedIndex > -1 Then 'OK and not CANCEL
                    'OK - if not combo or edit - must be a list
                    If varData(CType(Index, Integer)).DBlistFlag Then
                        If Val(GetItemData(cboValue(Index), cboValue(Index).SelectedIndex)) > 0 Then
                            myIdx = CType(Val(GetItemData(cboValue(Index), cboValue(Index).SelectedIndex)), Short)
                        Else
                            If cboValue(Index).SelectedIndex = 0 Then

                            Else
                                myIdx = System.Convert.ToInt16(cboValue(Index).SelectedIndex)
                            End If
                        End If


                        If myIdx <= UBound(varData(CType(Index, Integer)).Data) Then
                            varValue = StripQuotes(RTrim(varData(CType(Index, Integer)).Data(myIdx)))
                        Else
                            'should never happen
                        End If
                    Else
                    End If

                    If StrComp(varValue, "(blank)", 1) = 0 Then
                        varValue = " "
                    End If
                    ' The placeholder "<No Values Returned>" is also turned into a single space so
                    ' it is never submitted as a value.
                    If StrComp(varValue, "<No Values Returned>", 1) = 0 Then
                        varValue = " "
                    End If
                End If
                txtValue(Index).Text = varValue
            End If

            ' Dependent lists are only recomputed when the new text differs from CurrentVarValue,
            ' which avoids repeat queries on an unchanged pick.
            If txtValue(Index).Text <> CurrentVarValue Then
                resolveDBlistDependencies()
            End If

        End If
    End Sub


    Private Sub cboValue_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboValue.Leave
        Dim Index As Short = Me.cboValue.GetIndex(eventSender)

        'this is here because when you select a token define value, then go back in token define, then back in prompt
        '   the dblist query doesn't get fired
        resolveDBlistDependencies()

    End Sub


    ''' <summary>
    ''' Closes without calling SetVariableValues and without touching CanceledPrompt; the designer
    ''' also gives this button DialogResult.Cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Me.Close()

    End Sub


    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click

        cmdDefaultClick()

    End Sub

    ''' <summary>
    ''' Public, so the OK path can be triggered from outside a button click.
    ''' </summary>
    Public Sub cmdDefaultClick()
        ' A True result from ValidateAllPrompts stops the process and keeps the dialog open.
        If ValidateAllPrompts() Then Exit Sub
        If cmdDefault.Visible Then cmdDefault.Focus()

        ' The True argument here differs from the False passed on the Show SQL path.
        SetVariableValues(tmpViewObj, True)

        ' CanceledPrompt is set to False only on this path, so every other way of closing leaves
        ' it unchanged.
        CanceledPrompt = False

        Me.Close()
    End Sub


    Private Sub cmdShowSQL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowSQL.Click
        'Needs to SHOW the SQL thats bound to the View; Same as preview
        On Error GoTo showSQL_err

        Dim myLeft, myTop As Integer
        Dim tmpViewSqlSTMT As String
        Dim valvaviaWindow As New ASCVPfrm
        Dim sqlSwapped As Boolean
        Dim posSaved As Boolean

        ' Show SQL validates prompts and applies values (with False) before showing the preview.
        If ValidateAllPrompts() Then Exit Sub

        SetVariableValues(tmpViewObj, False)

        ' The original sqlStmt is saved and the merged text put in its place for ASCVPfrm to read;
        ' sqlSwapped tells the error handler to restore it.
        tmpViewSqlSTMT = tmpViewObj.sqlStmt
        tmpViewObj.sqlStmt = tmpViewObj.sqlStmtMerged
        sqlSwapped = True


        'UPGRADE_NOTE: Object ASCVPfrm.tmpObject may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        ASCVPfrm.tmpObject = tmpViewObj

        ' The position is saved in twips and the form is moved to -10000 twips on both axes,
        ' pushing it off-screen while the preview is modal; posSaved tells the error handler to
        ' move it back.
        myLeft = CInt(PixelsToTwipsX(Me.Left))
        myTop = CInt(PixelsToTwipsY(Me.Top))
        posSaved = True

        Me.Left = CInt(VB6.TwipsToPixelsX(-10000))
        Me.Top = CInt(VB6.TwipsToPixelsY(-10000))

        ' ShowDialog blocks until the preview closes, and the preview is disposed before the SQL
        ' and position are restored.
        valvaviaWindow.ShowDialog(Me)
        valvaviaWindow.Dispose()

        tmpViewObj.sqlStmt = tmpViewSqlSTMT

        Me.Left = CInt(VB6.TwipsToPixelsX(myLeft))
        Me.Top = CInt(VB6.TwipsToPixelsY(myTop))

        Exit Sub

' Logs the error and undoes only the steps already taken, using the two flags.
showSQL_err:
        VPConnector.DebugPrint("frmPromptVALVAVIA_cmdShowSQL error: " & Err.Number.ToString() & " " & Err.Description, True)
        If sqlSwapped Then tmpViewObj.sqlStmt = tmpViewSqlSTMT
        If posSaved Then
            Me.Left = CInt(VB6.TwipsToPixelsX(myLeft))
            Me.Top = CInt(VB6.TwipsToPixelsY(myTop))
        End If
        If valvaviaWindow IsNot Nothing Then valvaviaWindow.Dispose()
        Exit Sub

    End Sub


    '
    Private Sub dteValue_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Array.IndexOf maps the sender to its prompt index. The handler acts when the picker is
        ' visible or its Tag is "visible" in any case.
        Dim Index As Short = Array.IndexOf(dteValue, eventSender)
        If dteValue(Index).Visible = True Or StrComp(CStr(dteValue(Index).Tag), "visible", 1) = 0 Then
            ' A Nothing value goes to omitDate; otherwise the formatted date goes into the hidden
            ' text box.
            If dteValue(Index).Value = Nothing Then
                omitDate(Index)
            Else
                txtValue(Index).Text = OutDateFormat(dteValue(Index))
                txtValue(Index).Visible = False
            End If
        End If
    End Sub


    'UPGRADE_WARNING: Event dteValue.FormatChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub dteValue_FormatChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs)
        Dim Index As Short = Array.IndexOf(dteValue, eventSender)

    End Sub


    Private Sub dteValue_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        resolveDBlistDependencies()
    End Sub

    'UPGRADE_WARNING: Event frmPromptVALVAVIA.Activated may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub frmPromptVALVAVIA_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' The static flag makes the focus and dependency steps run only on the first activation;
        ' later activations only clear the wait cursor.
        Static cg As Boolean

        Me.UseWaitCursor = False

        If cg Then Exit Sub
        cg = True

        Dim j As Short
        For j = 1 To PromptedVarCnt
            ' For each prompt, Select Case True takes the first visible control among text, combo
            ' and date. The loop focuses the first enabled one and stops; if that control is
            ' disabled, it moves on to the next prompt.
            Select Case True
                Case (txtValue(j).Visible)

                    If txtValue(j).Enabled Then
                        txtValue(j).Focus()
                        Exit For
                    End If

                Case (cboValue(j).Visible)

                    If cboValue(j).Enabled Then
                        cboValue(j).Focus()
                        Exit For
                    End If

                Case (dteValue(j).Visible)

                    If dteValue(j).Enabled Then
                        dteValue(j).Focus()
                        Exit For
                    End If
            End Select
        Next j

        ' Resolves DB-list dependencies once so dependent lists are filled before the user acts.
        resolveDBlistDependencies()

        Me.BringToFront()
    End Sub

End Class
