Imports SEQUEL.Data
Partial Friend Class frmObjAtr
	Inherits System.Windows.Forms.Form
	
	'Flag to only do the change processing on 'HELP'
	
	'Arrays of controls
	Public WithEvents lvwImages As System.Windows.Forms.ListView

	
	''' <summary>
	''' Makes the text fields read-only and disables cboOpt; the remaining combos are left enabled.
	''' </summary>
	Sub setupNoChange()
		'UPGRADE_WARNING: Couldn't resolve default property of object txtText().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next
		' Errors are ignored line by line, so one failing control does not stop the rest.
		txtText(0).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtText().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtText(2).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtText().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtText(3).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtText().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtText(4).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtText().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtText(5).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedName().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedName(2).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedName().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedName(3).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedName().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedName(4).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedLibrary().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedLibrary(2).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedLibrary().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedLibrary(3).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLinkedLibrary().ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtLinkedLibrary(4).ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtRemarks.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtRemarks.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtReportFooting.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtReportFooting.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtFormType.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtFormType.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtFormLength.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtFormLength.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtFormWidth.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtFormWidth.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtCopies.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtCopies.ReadOnly = True
		'UPGRADE_WARNING: Couldn't resolve default property of object txtFormOverflow.ReadOnly. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		txtFormOverflow.ReadOnly = True
		
		cboOpt.Enabled = False
		cboALWCPY.Enabled = True
		cboUNIQUE.Enabled = True
		cboDATFMT.Enabled = True
		cboDATSEP.Enabled = True
		cboDatabase.Enabled = True
		cboJTYPE.Enabled = True
		cboJORDER.Enabled = True
		cboTIMFMT.Enabled = True
		cboTIMSEP.Enabled = True
		cboFormLPI.Enabled = True
		cboFormCPI.Enabled = True
		
		CanMakeChanges = False

	End Sub
	
	Private Sub cmdShowOverlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowOverlay.Click
		ShowOverlay(txtPDF(0), txtPDF(1), txtPDF(2), txtPDF(3), txtPDF(4), txtPDF(5), txtPDF(6), cboPageSize, lvwImages, atrViewObj)
	End Sub
	
	Private Sub cboUNIQUE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUNIQUE.SelectedIndexChanged
        ' The colour changes only when the object has an ORDER clause; without one it is left as
        ' it is.
        If Len(atrViewObj.SQLclause(SQLClauseType.clorder)) > 0 Then
            If sender.SelectedIndex = 1 Then
                ' Index 1 takes back the normal colour, borrowed from cboALWCPY; any other choice
                ' is shown in red.
                cboUNIQUE.ForeColor = cboALWCPY.ForeColor
            Else
                cboUNIQUE.ForeColor = Color.Red
            End If
        End If
    End Sub
	
	
	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		If keyData = Keys.F1 Then
			Dim sKey As String
			sKey = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
			' Falls back to the form's keyword when the active control has none or only blanks.
			If sKey Is Nothing OrElse sKey.Trim().Length = 0 Then
				sKey = Me.HelpProvider1.GetHelpKeyword(Me)
			End If
			ShowHelp(sKey)
			' Returning True marks F1 as handled so it goes no further.
			Return True
		Else
			Return MyBase.ProcessCmdKey(msg, keyData)
		End If
	End Function

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
        ' With nothing selected the clipboard is left unchanged.
        If rtbSQL.SelectedText.Length > 0 Then
            CopyToClip(rtbSQL.SelectedText)
        End If
    End Sub

    Private Sub rtbSQL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbSQL.MouseDown
        ' The menu is attached only with text selected, so a right click with no selection shows
        ' no menu.
        If rtbSQL.SelectedText.Length = 0 Then
            rtbSQL.ContextMenuStrip = Nothing
        Else
            rtbSQL.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

    Private Sub cboDatabase_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.SelectedValueChanged
        ' Static, so the last accepted database survives between calls; it starts empty until the
        ' first value is recorded.
        Static oldValue As String = ""

        ' Checks run only while the user is on this combo; values set in code skip them and are
        ' just remembered and applied below.
        If Me.ActiveControl Is cboDatabase Then
            If atrConnection.SequelHostType(cboDatabase.Text.ToString).StartsWith("*JDE") _
          AndAlso cboSyntax.Text = "*SEQUEL" Then
                MessageBox.Show("*SEQUEL Syntax is not valid for JDE databases.  The Syntax will be changed to *SERVER.", "ViewPoint", MessageBoxButtons.OK)
                ' If this raises the syntax handler, its checks are skipped while cboDatabase is
                ' the active control.
                cboSyntax.Text = "*SERVER"
            End If

            ' Warnings apply only when the choice differs from the database saved on the object.
            If atrViewObj.DataBase <> cboDatabase.Text Then
                If cboSyntax.Text = "*SERVER" And cboDatabase.Text = "*SEQUEL" Then
                    MessageBox.Show("*SERVER Syntax is only valid for databases other than *SEQUEL.  The Syntax will be changed to *SEQUEL.", "ViewPoint", MessageBoxButtons.OK)
                    cboSyntax.Text = "*SEQUEL"
                    ' Leaves without remembering the database or refreshing options here.
                    Exit Sub
                Else

                    If ServerSyntaxWarning() = False Then
                        ' A cancelled warning restores the last accepted database, and the Exit
                        ' Sub keeps the rejected value from being remembered.
                        cboDatabase.Text = oldValue
                        Exit Sub
                    End If
                End If
            End If

            If Not cboSyntax.Visible Then
                oldValue = cboDatabase.Text
                updateAvailableOptions()
                Exit Sub
            End If
        End If

        ' Reached for values set in code and for accepted user changes; this is the value a
        ' cancelled warning restores.
        oldValue = cboDatabase.Text
        updateAvailableOptions()

    End Sub

    Private Sub cboSyntax_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboSyntax.SelectedValueChanged
        Static oldValue As String = ""

        If Me.ActiveControl Is cboSyntax Then

            If cboSyntax.Text = "*SEQUEL" AndAlso atrConnection.SequelHostType(cboDatabase.Text.ToString).StartsWith("*JDE") Then
                MessageBox.Show("*SEQUEL Syntax is not valid for JDE databases.  The Syntax will be changed to *SERVER.", "ViewPoint", MessageBoxButtons.OK)
                cboSyntax.Text = "*SERVER"
            End If

            If atrViewObj.Syntax <> cboSyntax.Text Then
                If cboSyntax.Text = "*SERVER" And cboDatabase.Text = "*SEQUEL" Then
                    MessageBox.Show("*SERVER Syntax is only valid for databases other than *SEQUEL.  The Syntax will be changed to *SEQUEL.", "ViewPoint", MessageBoxButtons.OK)
                    cboSyntax.Text = "*SEQUEL"
                    Exit Sub
                Else
                    If ServerSyntaxWarning() = False Then
                        ' Unlike the database handler there is no Exit Sub, so the restored syntax
                        ' is remembered and the options refreshed.
                        cboSyntax.Text = oldValue
                    End If
                End If
            End If

        End If

        oldValue = cboSyntax.Text
        updateAvailableOptions()
    End Sub

    Private Sub updateAvailableOptions()

        ' These four options are shown only for the *SEQUEL database.
        If cboDatabase.Text = "*SEQUEL" Then
            cboOpt.Visible = True
            cboALWCPY.Visible = True
            cboUNIQUE.Visible = True
            cboJORDER.Visible = True
        Else
            cboOpt.Visible = False
            cboALWCPY.Visible = False
            cboUNIQUE.Visible = False
            cboJORDER.Visible = False
        End If

        ' Without syntax support on the connection the join type follows the database; otherwise
        ' it follows the chosen syntax.
        If Not atrConnection.SyntaxEnabled Then
            If cboDatabase.Text = "*SEQUEL" Then
                cboJTYPE.Visible = True
            Else
                cboJTYPE.Visible = False
            End If
        Else
            If cboSyntax.Text = "*SEQUEL" Then
                cboJTYPE.Visible = True
            Else
                cboJTYPE.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels the warning; both combo handlers then put back
    ''' their remembered value.
    ''' </summary>
    Private Function ServerSyntaxWarning() As Boolean
        ' Only warns away from designer tab 1; on that tab, or with no custom SQL, it returns True
        ' and the change goes ahead.
        If (objDesigner.designTab <> 1) Then
            Dim SQLflag As Boolean = False

            If atrViewObj.SQLclause(0).Length > 0 Then
                ' Clause 0 counts as custom only when it is not "SELECT *", compared
                ' case-insensitively, so "select *" with clauses 1 to 7 empty gives no prompt.
                If StrComp(atrViewObj.SQLclause(0), "SELECT *", CompareMethod.Text) <> 0 Then
                    SQLflag = True
                End If
            End If

            For Idx As Integer = 1 To 7
                If atrViewObj.SQLclause(Idx).Length > 0 Then
                    SQLflag = True
                    Exit For
                End If
            Next Idx

            If SQLflag Then
                Dim answer As Microsoft.VisualBasic.MsgBoxResult = safeMsgBox("The SQL statement may not be converted correctly unless you are on the files & fields tab in the ViewPoint designer.", MsgBoxStyle.OkCancel Or MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, Enum_msgType.WarningMsg)
                If answer = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub savePDFoverlay()
		' Any failing step is skipped, so pPDFFlag is still cleared at the end.
		On Error Resume Next
		Dim s As String
		
		' Does nothing unless pPDFFlag is set.
		If pPDFFlag = True Then
            ' Every value except the page size is trimmed before it is stored.
            PDFOutput.Title = Trim(txtPDF(0).Text)
            PDFOutput.subject = Trim(txtPDF(1).Text)
            PDFOutput.author = Trim(txtPDF(2).Text)
            PDFOutput.creator = Trim(txtPDF(3).Text)
            PDFOutput.keywords = Trim(txtPDF(4).Text)
            PDFOutput.ownerpwd = Trim(txtPDF(5).Text)
            PDFOutput.userpwd = Trim(txtPDF(6).Text)
            PDFOutput.pagesize = cboPageSize.Text

            ' The overlay string is rebuilt only when CheckOverlayChange reports a change.
            If CheckOverlayChange() Then
                s = BuildOverlayString(True)
                atrViewObj.PDFoverlay = s
                ' Only when opened from the explorer is the overlay saved to the object right
                ' away.
                If mbExplorerAttributes Then
                    atrViewObj.savePDFoverlay("", "")
                End If
            End If
            ' Cleared so a later call does not apply the same settings again.
            pPDFFlag = False
        End If
	End Sub
	
End Class
