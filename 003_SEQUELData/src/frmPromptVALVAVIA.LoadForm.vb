' Sets the caption from the current view object, configures the date control and design-mode
' options, chooses quote characters, then loads the prompts and lays out the form, so tmpViewObj
' must be set first.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Utilities.clsExtensions

Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form

    Public Sub LoadForm()
        isLoaded = True
        CanceledPrompt = True
        ' Three quarters of the primary screen width in twips; 1920 pixels at 15 twips each gives
        ' 21600.
        maxWidth = PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) * 0.75
        ' The caption falls back from the object's text to library/name to an untitled caption.
        If tmpViewObj.objectText = vbNullString Then
            If tmpViewObj.objectName <> "" Then
                Me.Text = tmpViewObj.objectLibrary & "/" & tmpViewObj.objectName & " - AutoPrompt"
            Else
                Me.Text = "Untitled View - AutoPrompt"
            End If
        Else
            Me.Text = Trim(tmpViewObj.objectText) & " - AutoPrompt"
        End If
        loadDateControl(0)
        SetupDateControl()
        If DesignMode_Renamed = True Then
            SaveVarVals = False
            chkSaveVals.Visible = True
            If DependencyPrompt = True Then
                chkSaveVals.CheckState = CheckState.Checked
                chkSaveVals.Enabled = False
            End If
            If (tmpViewObj.objectType <> SEQUELobject.ObjectTypeEnum.script) And (tmpViewObj.objectReturnType <> SEQUELobject.ObjectTypeEnum.script) Then
                cmdShowSQL.Visible = True
            End If
            ' Places the first prompt label below the checkbox, leaving a gap of two label
            ' heights.
            lblPrompt(0).Top = TwipsToPixelsY(PixelsToTwipsY(chkSaveVals.Top) + (PixelsToTwipsY(lblPrompt(0).Height) * 2) + PixelsToTwipsY(chkSaveVals.Height))
        End If
        ' Double quotes become goodQ only for non-script objects on *SEQUEL, compared
        ' case-insensitively.
        If tmpViewObj.objectType <> SEQUELobject.ObjectTypeEnum.script AndAlso StrComp(tmpViewObj.dataBase, "*SEQUEL", CompareMethod.Text) = 0 Then
            goodQ = """"
            badQ = "'"
        Else
            goodQ = "'"
            badQ = """"
        End If
        LoadPrompts()
        ' Calls the resize handler directly so the layout reflects the newly loaded prompts.
        frmPromptVALVAVIA_Resize(Me, New System.EventArgs())
        Me.BringToFront()
        screenWorkAreaHeight = My.Computer.Screen.WorkingArea.Height
    End Sub
End Class
