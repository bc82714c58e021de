' A settings dialog that shows the current user's defaults from dftConnection, lets the user edit
' them, checks any changed queue, job description and option file names on the host, and writes
' everything back through SetUserDft. The load event fills the controls in a fixed order:
' LoadControlArrays, then FillComboBoxes, then LoadDefaults. Report options come from a
' current-user registry key named after the connection's system, with built-in values used when
' the key or a value is absent. Drop-downs ask the connection for host lists tagged with this
' form's handle. The entries come back through connection events, are moved onto the UI thread,
' and are added to the matching box without duplicates; an empty entry ends a list.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Partial Friend Class frmDefault
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Runs from frmDefault_Load after the combo lists have been filled, because the
    ''' FindStringExact lookups below can only match items that already exist.
    ''' </summary>
    Public Sub LoadDefaults()
        ' sClue holds the name of the running routine and is put back to its previous value before
        ' the routine exits.
        sCluePrev = sClue
        sClue = "frmDefault_LoadDefaults"

        ' From here on, a line that fails is skipped and the next one runs. A bad registry value
        ' therefore leaves one control unset instead of stopping the load.
        On Error Resume Next

        Dim i As Short
        Dim MaxRecsToPrev As String
        Dim FontNameStr As String
        Dim FontSizeStr As String
        Dim PaperOrientStr As String
        Dim PaperSizeStr As String
        Dim RptHdrStr As String
        Dim GrpHdrStr As String
        Dim OrientInt As Short
        Dim HtmlStr As String
        Dim XlsStr As String
        Dim pKey As Microsoft.Win32.RegistryKey

        With dftConnection
            ' The product library is read per system and kept in curProdLib, which cmdOK_Click
            ' compares against to decide whether to save a new one.
            curProdLib = modRegistry.GetProductLibrary(.SystemName)
            cboProdLib.Text = curProdLib
            ' GetUserDft must run before any Dft property below is read, because it loads the
            ' stored defaults into the connection.
            .GetUserDft()
            ' FindStringExact returns -1 when there is no match, and setting SelectedIndex to -1
            ' leaves the box with no selection instead of raising an error.
            i = cboDefault(0).FindStringExact(.DftPubAut.Trim)
            cboDefault(0).SelectedIndex = i

            ' The stored separator goes through ConvertDateSep before the lookup, and cmdOK_Click
            ' passes the chosen text through the same function when saving.
            i = cboDATSEP.FindStringExact( _
                ConvertDateSep(.DftDateSep).Trim)
            cboDATSEP.SelectedIndex = i

            i = cboDATFMT.FindStringExact(.DftDateFmt.Trim)
            cboDATFMT.SelectedIndex = i

            i = cboTIMSEP.FindStringExact( _
                ConvertTimeSep(.DftTimeSep).Trim)
            cboTIMSEP.SelectedIndex = i

            i = cboTIMFMT.FindStringExact(.DftTimeFmt.Trim)
            cboTIMFMT.SelectedIndex = i

            ' The name and library boxes take free text, so the stored value is shown even if it
            ' is not in the list. The pairs are 1 with 5, 2 with 6, 3 with 7, and 4 with 8 and
            ' member box 9.
            cboDefault(1).Text = .DftOutQname
            cboDefault(5).Text = .DftOutQLibrary
            cboDefault(2).Text = .DftJobQname
            cboDefault(6).Text = .DftJobQLibrary
            cboDefault(3).Text = .DftJobDName
            cboDefault(7).Text = .DftJobDLibrary
            cboDefault(4).Text = .DftOptFileName
            cboDefault(8).Text = .DftOptFileLibrary
            cboDefault(9).Text = .DftOptFileMember
            cboForm.Text = .DftPrintFormType
            txtPrint(0).Text = .DftFormLength.ToString
            txtPrint(1).Text = .DftFormWidth.ToString
            txtPrint(2).Text = .DftFormOverFlow.ToString
            txtPrint(3).Text = .DftLPI.ToString
            txtPrint(4).Text = .DftCPI.ToString
            txtPrint(5).Text = .DftPrintCopies.ToString

            ' A True Boolean becomes -1 under CInt, and Abs turns that into 1 (Checked); False
            ' stays 0 (Unchecked).
            chkPrint(0).CheckState = System.Math.Abs(CInt(.DftPrintSummary))
            chkPrint(1).CheckState = System.Math.Abs(CInt(.DftPrintHold))
            chkPrint(2).CheckState = System.Math.Abs(CInt(.DftPrintSave))

            i = cboJTYPE.FindStringExact(.DftJoinType.Trim)
            cboJTYPE.SelectedIndex = i
            i = cboJORDER.FindStringExact(.DftJoinOrder.Trim)
            cboJORDER.SelectedIndex = i

            cboExecute(0).Text = .DftUniqueKey
            cboExecute(1).Text = .DftNbrRcds
            chkIgnoreErrors.CheckState = System.Math.Abs(CInt(.DftIgnDecErr))
            ' The two options are set as opposites, so exactly one is on. cmdOK_Click saves only
            ' optExecute(1).
            optExecute(1).Checked = .DftMbrReplace
            optExecute(0).Checked = Not .DftMbrReplace

            ''''''' Applications Info
            i = cboDesign(0).FindStringExact(.DftAuthChk.Trim)
            cboDesign(0).SelectedIndex = i

            cboDesign(1).Text = .DftFromLib
            cboDesign(2).Text = .DftViewCrtLib
            cboDesign(3).Text = .DftOutFileCrtLib
            ' When AllowUFI is False, the template box is blanked and disabled, and cmdOK_Click
            ' does not write DftTemplateLib.
            If dftConnection.AllowUFI Then
                cboDesign(4).Text = .DftTemplateLib
            Else
                cboDesign(4).Text = ""
                cboDesign(4).Enabled = False
            End If

            ' Only users with AllowAdmin can change the authority check. Without DftChgDft, the
            ' creation and template library boxes below are locked.
            cboDesign(0).Enabled = .AllowAdmin
            If Not .DftChgDft Then
                cboDesign(2).Enabled = False
                cboDesign(3).Enabled = False
                cboDesign(4).Enabled = False
            End If

            ' The database box, and the syntax box when SyntaxEnabled is set, are shown only for
            ' multi-platform connections. cmdOK_Click saves them under the same two tests.
            If dftConnection.multiPlatformCapable Then
                lblDB.Visible = True
                cboDesign(5).Visible = True
                If dftConnection.SyntaxEnabled Then
                    lblSyntax.Visible = True
                    cboSyntax.Visible = True
                    ' The syntax choices are added here rather than in FillComboBoxes, so they
                    ' must come before the FindStringExact lookup that follows.
                    cboSyntax.Items.Add("*SEQUEL")
                    cboSyntax.Items.Add("*SERVER")
                    i = cboSyntax.FindStringExact(.DftSyntax)
                    cboSyntax.SelectedIndex = i
                End If
                fillRemoteDBlist()
            End If
        End With
        pKey = Nothing

        ' Built-in report settings, used when the registry key or a single value is missing.
        MaxRecsToPrev = "75"
        FontNameStr = "Arial"
        FontSizeStr = "10"
        PaperOrientStr = "2"
        PaperSizeStr = "Letter"
        RptHdrStr = "Y"
        GrpHdrStr = "Y"
        HtmlStr = "4"
        XlsStr = "8"

        DebugPrint("LoadDefaults -34")
        ' The key is opened read-only. When it does not exist the call returns Nothing and all the
        ' built-in values above stay in place.
        pKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & dftConnection.SystemName, False)
        If pKey IsNot Nothing Then
            MaxRecsToPrev = pKey.GetValue("CRMaxRecsToPreview", MaxRecsToPrev)
            FontNameStr = pKey.GetValue("CRFontName", FontNameStr)
            FontSizeStr = pKey.GetValue("CRFontSize", FontSizeStr)
            PaperOrientStr = pKey.GetValue("CRPaperOrient", PaperOrientStr)
            PaperSizeStr = pKey.GetValue("CRPaperSize", PaperSizeStr)
            RptHdrStr = pKey.GetValue("CRSuppressReportHdr", RptHdrStr)
            GrpHdrStr = pKey.GetValue("CRSuppressGroupHdr", GrpHdrStr)
            HtmlStr = pKey.GetValue("CRExportHTML", HtmlStr)
            XlsStr = pKey.GetValue("CRExportXLS", XlsStr)
            pKey.Close()
        End If

        DebugPrint("LoadDefaults -36")
        txtMaxRecs.Text = MaxRecsToPrev
        With lblFont
            ' The size text goes through Decimal to Single. For example, "10" gives a 10-point
            ' font and the label "Arial, 10pt". Tag keeps the size text as read.
            .Font = New System.Drawing.Font(FontNameStr, CType(CDec(FontSizeStr), Single))
            .Tag = FontSizeStr
            .Text = FontNameStr & ", " & FontSizeStr & "pt"
        End With

        DebugPrint("LoadDefaults -37")
        cboPaperOrientation.Items.Add("Portrait")
        cboPaperOrientation.Items.Add("Landscape")
        ' A stored "1" selects Portrait (index 0), and any other number selects Landscape. The
        ' built-in "2" therefore shows Landscape.
        OrientInt = CShort(PaperOrientStr)
        DebugPrint("LoadDefaults -40")
        If OrientInt = 1 Then
            cboPaperOrientation.SelectedIndex = 0
        Else
            cboPaperOrientation.SelectedIndex = 1
        End If

        DebugPrint("LoadDefaults -42")
        ' Only an exact "Y" selects the first option. Any other stored text selects the second
        ' one.
        If RptHdrStr = "Y" Then
            _optRptHdr_0.Checked = True
        Else
            _optRptHdr_1.Checked = True
        End If

        If GrpHdrStr = "Y" Then
            _optGrpHdr_0.Checked = True
        Else
            _optGrpHdr_1.Checked = True
        End If

        ' Only "3" selects the first HTML option. The built-in "4", like any other value, selects
        ' the second. The Excel choice below works the same way with "5" and the built-in "8".
        If HtmlStr = "3" Then
            _optHTML_0.Checked = True
        Else
            _optHTML_1.Checked = True
        End If

        If XlsStr = "5" Then
            _optExcel_0.Checked = True
        Else
            _optExcel_1.Checked = True
        End If

        sClue = sCluePrev
        DebugPrint("LoadDefaults -43")
        ' The third tab page is removed at the end of every load, so it is never shown.
        Me.SSTab1.TabPages.Remove(Me._SSTab1_TabPage3)
    End Sub

    ''' <summary>
    ''' Every name must contain only letters, digits and the characters $ # @ _ . *. An empty name
    ''' passes, and a Nothing name is tested as empty. A single bad name fails the whole call.
    ''' </summary>
    Private Shared Function IsSafeObjectName(ByVal ParamArray names() As String) As Boolean
        For Each name As String In names
            If Not Regex.IsMatch(If(name, ""), "^[A-Za-z0-9$#@_.*]*$") Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns False, which is the function's default, whenever it leaves through Exit Function
    ''' after a message. A pair still equal to the stored defaults is not checked on the host. For a
    ''' changed pair, the name check runs first and OrElse skips the host command when it fails. A
    ''' True result from RunAS400Command counts as invalid; for example, MYLIB and PRT01 run "CHKOBJ
    ''' MYLIB/PRT01 *OUTQ".
    ''' </summary>
    Public Function ValidateDefaults() As Boolean
        Dim CheckStr As String
        Dim MsgStr As String
        'Do object checks first
        If Not ((cboDefault(1).Text = dftConnection.DftOutQname) _
                AndAlso (cboDefault(5).Text = dftConnection.DftOutQLibrary)) Then

            CheckStr = UCase(cboDefault(1).Text)
            If (CheckStr = "*JOB" OrElse CheckStr = "*CURRENT" _
                OrElse CheckStr = "*USRPRF" OrElse CheckStr = "*DEV" OrElse CheckStr = "*JOBD") _
                Then
                ' Special queue values need no library, so the library box is cleared and no host
                ' check is made.
                cboDefault(5).Text = vbNullString
            Else
                If Not IsSafeObjectName(cboDefault(5).Text, cboDefault(1).Text) OrElse _
                   dftConnection.RunAS400Command("CHKOBJ " & _
                   cboDefault(5).Text & "/" & cboDefault(1).Text & " *OUTQ", False) Then
                    MsgStr = "Invalid Output Queue"
                    safeMsgBox(MsgStr, vbExclamation + vbOKOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    ' Focus moves to the name box of the failing pair, so the user can correct it
                    ' before pressing OK again.
                    cboDefault(1).Focus()
                    Exit Function
                End If
            End If
        End If
        If Not ((cboDefault(2).Text = dftConnection.DftJobQname) _
                AndAlso (cboDefault(6).Text = dftConnection.DftJobQLibrary)) Then

            CheckStr = UCase(cboDefault(2).Text)
            ' For the job queue, only *JOBD skips the host check; for the job description below,
            ' only *USRPRF does.
            If CheckStr = "*JOBD" Then
                cboDefault(6).Text = vbNullString
            Else
                If Not IsSafeObjectName(cboDefault(6).Text, cboDefault(2).Text) OrElse _
                   dftConnection.RunAS400Command("CHKOBJ " & _
                   cboDefault(6).Text & "/" & cboDefault(2).Text & " *JOBQ", False) Then
                    MsgStr = "Invalid Job Queue"
                    safeMsgBox(MsgStr, vbExclamation + vbOKOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    cboDefault(2).Focus()
                    Exit Function
                End If
            End If
        End If
        If Not ((cboDefault(3).Text = dftConnection.DftJobDName) _
                AndAlso (cboDefault(7).Text = dftConnection.DftJobDLibrary)) Then

            CheckStr = cboDefault(3).Text
            If CheckStr = "*USRPRF" Then
                cboDefault(7).Text = vbNullString
            Else
                If Not IsSafeObjectName(cboDefault(7).Text, cboDefault(3).Text) OrElse _
                   dftConnection.RunAS400Command("CHKOBJ " & _
                   cboDefault(7).Text & "/" & cboDefault(3).Text & " *JOBD", False) Then
                    MsgStr = "Invalid Job Description"
                    safeMsgBox(MsgStr, vbExclamation + vbOKOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    cboDefault(3).Focus()
                    Exit Function
                End If
            End If
        End If

        If Not ((cboDefault(4).Text = dftConnection.DftOptFileName) _
              AndAlso (cboDefault(8).Text = dftConnection.DftOptFileLibrary) _
              AndAlso (cboDefault(9).Text = dftConnection.DftOptFileMember)) Then
            ' A file with no member is checked and saved as *FIRST.
            If cboDefault(9).Text = "" And cboDefault(4).Text <> "" Then cboDefault(9).Text = "*FIRST"
            ' The file-and-member check runs first. If it fails, the file alone is checked, so the
            ' message can say whether the file or only the member is wrong.
            If Not IsSafeObjectName(cboDefault(8).Text, cboDefault(4).Text, cboDefault(9).Text) OrElse _
               dftConnection.RunAS400Command("CHKOBJ " _
               & cboDefault(8).Text & "/" & cboDefault(4).Text & " *FILE MBR(" _
               & cboDefault(9).Text & ")", False) Then
                If Not IsSafeObjectName(cboDefault(8).Text, cboDefault(4).Text) OrElse _
                       dftConnection.RunAS400Command("CHKOBJ " _
                       & cboDefault(8).Text & "/" & cboDefault(4).Text & " *FILE", False) Then
                    MsgStr = "Invalid Option File"
                    safeMsgBox(MsgStr, vbExclamation + vbOKOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    cboDefault(4).Focus()
                    Exit Function
                Else
                    MsgStr = "Invalid Option File Member"
                    safeMsgBox(MsgStr, vbExclamation + vbOKOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    cboDefault(9).Focus()
                    Exit Function
                End If
            End If
        End If

        ' Reached only when every changed pair has passed its check.
        ValidateDefaults = True
    End Function

    Private Sub cboDATFMT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDATFMT.SelectedIndexChanged
        ' The four named formats disable the separator box and clear it. Any other format enables
        ' it and picks the first separator if none is selected.
        Select Case cboDATFMT.Text
            Case "*USA", "*EUR", "*JIS", "*ISO"
                cboDATSEP.Enabled = False
                cboDATSEP.SelectedIndex = -1
            Case Else
                cboDATSEP.Enabled = True
                If cboDATSEP.SelectedIndex = -1 Then
                    cboDATSEP.SelectedIndex = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Setting Text inside this handler raises TextChanged again, so bInDefaultTextChange stops the
    ''' nested call from converting a second time.
    ''' </summary>
    Private Sub cboDefault_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' - Force all characters to be uppercase
        Dim Index As Short = GetControlArrayIndex(eventSender)

        If Not Me.ActiveControl Is Nothing Then
            If Me.ActiveControl.Name = "cboDefault" Then
                If Not bInDefaultTextChange Then
                    bInDefaultTextChange = True
                    ' The caret and selection are saved because replacing Text moves the caret.
                    ' Restoring them lets the user keep typing where they were.
                    Dim SelStart As Short = CShort(cboDefault(Index).SelectionStart)
                    Dim SelLength As Short = CShort(cboDefault(Index).SelectionLength)
                    cboDefault(Index).Text = UCase((cboDefault(Index).Text))
                    cboDefault(Index).SelectionStart = SelStart
                    cboDefault(Index).SelectionLength = SelLength
                    bInDefaultTextChange = False
                End If
            End If
        End If
    End Sub

    Private Sub cboDefault_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        ' Choosing a special value that starts with "*" in name box 1, 2 or 3 clears its library
        ' box, Index + 4. For example, *JOB in box 1 blanks box 5.
        Select Case Index
            Case 1, 2, 3
                If Strings.Left(cboDefault(Index).Text, 1) = "*" Then _
                   cboDefault(Index + 4).Text = vbNullString
        End Select
    End Sub
    ''' <summary>
    ''' Each list is rebuilt only when it is empty or when its key has changed since the last fill.
    ''' The key is the paired library for boxes 1 to 4 and the file name in box 4 for members. The
    ''' host entries arrive later through the connection events.
    ''' </summary>
    Private Sub cboDefault_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Dim OldText As String
        Dim MemberStr As String
        Dim TypeStr As String

        OldText = cboDefault(Index).Text
        Select Case Index
            Case 1
                ' The library is remembered in sPrevOutQLib, so opening the list again for the
                ' same library reuses the entries already loaded.
                If sPrevOutQLib <> cboDefault(5).Text Or cboDefault(1).Items.Count = 0 Then
                    sPrevOutQLib = cboDefault(5).Text
                    cboDefault(1).Items.Clear()
                    ' The typed text is put back after Items.Clear, so refreshing the list does
                    ' not lose the user's entry.
                    cboDefault(1).Text = OldText
                    ' The special values are always listed first; host names are requested only
                    ' when a library has been entered.
                    cboDefault(1).Items.Add("*JOB")
                    cboDefault(1).Items.Add("*CURRENT")
                    cboDefault(1).Items.Add("*USRPRF")
                    cboDefault(1).Items.Add("*DEV")
                    cboDefault(1).Items.Add("*JOBD")
                    If sPrevOutQLib <> "" Then
                        CursorWait()
                        dftConnection.GetAS400objects( _
                            sPrevOutQLib, "*ALL", "*OUTQ", "", Me.Handle.ToInt32)
                    End If
                End If
            Case 2
                If sPrevJobQLib <> cboDefault(6).Text Or cboDefault(2).Items.Count = 0 Then
                    sPrevJobQLib = cboDefault(6).Text
                    cboDefault(2).Items.Clear()
                    cboDefault(2).Text = OldText
                    cboDefault(2).Items.Add("*JOBD")
                    If sPrevJobQLib <> "" Then
                        CursorWait()
                        dftConnection.GetAS400objects(sPrevJobQLib, _
                            "*ALL", "*JOBQ", "", Me.Handle.ToInt32)
                    End If
                End If
            Case 3
                If sPrevJobDLib <> cboDefault(7).Text Or cboDefault(3).Items.Count = 0 Then
                    sPrevJobDLib = cboDefault(7).Text
                    cboDefault(3).Items.Clear()
                    cboDefault(3).Text = OldText
                    cboDefault(3).Items.Add("*USRPRF")
                    If sPrevJobDLib <> "" Then
                        CursorWait()
                        dftConnection.GetAS400objects(sPrevJobDLib, _
                            "*ALL", "*JOBD", "", Me.Handle.ToInt32)
                    End If
                End If
            Case 4
                If sPrevOptLib <> cboDefault(8).Text Or cboDefault(4).Items.Count = 0 Then
                    sPrevOptLib = cboDefault(8).Text
                    cboDefault(4).Items.Clear()
                    cboDefault(4).Text = OldText
                    If sPrevOptLib <> "" Then
                        CursorWait()
                        dftConnection.GetAS400objects(sPrevOptLib, _
                            "*ALL", "*DBF", "PF*", Me.Handle.ToInt32)
                    End If
                End If
            ' Every library box shares one host library list, because InnerGotLibrary adds each
            ' library to all eight library boxes. One fetch therefore fills them all, and later
            ' drop-downs find them non-empty.
            Case 5, 6, 7, 8 : If cboDefault(Index).Items.Count = 0 Then
                    CursorWait()
                    dftConnection.GetLibraries("*ALL", Me.Handle.ToInt32)
                End If

            Case 9
                If sPrevDefMbrQ <> cboDefault(4).Text _
                   Or cboDefault(9).Items.Count = 0 Then
                    sPrevDefMbrQ = cboDefault(4).Text
                    CursorWait()
                    cboDefault(9).Items.Clear()
                    cboDefault(9).Text = OldText
                    ' *FIRST and *LAST are listed ahead of the members read from the host.
                    cboDefault(9).Items.Add("*FIRST")
                    cboDefault(9).Items.Add("*LAST")
                    With dftConnection
                        ' The library and file text are copied into locals for GetFileMembers and
                        ' copied back into boxes 8 and 4 after the call.
                        MemberStr = cboDefault(8).Text
                        TypeStr = cboDefault(4).Text
                        .GetFileMembers(MemberStr, TypeStr, Me.Handle.ToInt32)
                        cboDefault(4).Text = TypeStr
                        cboDefault(8).Text = MemberStr
                    End With
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Upper-cases the design boxes as the user types and keeps the caret where it was. Any error
    ''' is only written to the debug output.
    ''' </summary>
    Private Sub cboDesign_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Try
            Dim SelStart As Short = CShort(cboDesign(Index).SelectionStart)
            Dim SelLength As Short = CShort(cboDesign(Index).SelectionLength)
            cboDesign(Index).Text = UCase((cboDesign(Index).Text))
            cboDesign(Index).SelectionStart = SelStart
            cboDesign(Index).SelectionLength = SelLength
        Catch ex As Exception
            DebugPrint("cboDesign_TextChanged error: " & cboDesign(Index).Text & " " & ex.ToString)
        End Try
    End Sub
    Private Sub cboDesign_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Select Case Index
            ' Boxes 1 to 4 are library boxes and share the single library list, so a fetch is made
            ' only while the list is empty.
            Case 1, 2, 3, 4
                If cboDesign(Index).Items.Count = 0 Then
                    CursorWait()
                    dftConnection.GetLibraries("*ALL", Me.Handle.ToInt32)
                End If
        End Select
    End Sub
    Private Sub cboExecute_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        ' Backspace on a special value such as *ALL clears the whole entry instead of removing one
        ' character. The appended space keeps Left from working on empty text.
        If KeyAscii = Keys.Back Then
            If Strings.Left(cboExecute(Index).Text & " ", 1) = "*" Then
                cboExecute(Index).Text = ""
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Empty and numeric text are left as typed. Any other text with one character is cleared
    ''' unless it is "*". Longer text is completed from its first two letters, ignoring case: "*n"
    ''' becomes *NONE in box 0 or "*" in box 1, "*a" becomes *ALL, and anything else is cleared.
    ''' </summary>
    Private Sub cboExecute_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Dim ControlValue As String
        Dim valid As Boolean

        If Not Me.ActiveControl Is Nothing Then
            If Me.ActiveControl.Name = "cboExecute" Then
                ' bInExecuteTextChange stops the Text assignments below from starting a second
                ' pass of this handler.
                If Not bInExecuteTextChange Then
                    bInExecuteTextChange = True

                    ControlValue = cboExecute(Index).Text()

                    ' ********** set the valid flag to true ********** '
                    valid = True

                    ' ********** first, check to see if it is a number (allow them to be blank
                    If ((valid <> (ControlValue = "")) AndAlso (valid <> IsNumeric(ControlValue))) Then

                        ' ********** there is no reason to process if it is a single character
                        If (valid = (Len(ControlValue) = 1)) Then
                            If ControlValue <> "*" Then
                                cboExecute(Index).Text = ""
                            End If
                        Else
                            If (valid = (StrComp(Strings.Left(ControlValue, 2), "*N", CompareMethod.Text) = 0)) Then
                                If Index = 0 Then
                                    cboExecute(Index).Text = "*NONE"
                                Else
                                    cboExecute(Index).Text = "*"
                                End If

                            ElseIf (valid = (StrComp(Strings.Left(ControlValue, 2), "*A", CompareMethod.Text) = 0)) Then
                                cboExecute(Index).Text = "*ALL"
                            Else
                                cboExecute(Index).Text = ""
                            End If
                        End If
                    End If

                    bInExecuteTextChange = False
                    ' The caret is put at the end so that typing continues after a completed
                    ' special value.
                    cboExecute(Index).SelectionStart = Len(cboExecute(Index).Text())
                End If
            End If
        End If

    End Sub

    Private Sub cboProdLib_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboProdLib.DropDown
        ' The product library list is fetched only once. Its entries arrive as *PRDDFN objects and
        ' are routed to cboProdLib.
        If cboProdLib.Items.Count = 0 Then
            CursorWait()
            dftConnection.GetAS400objects("*ALLUSR", "SEQUEL", "*PRDDFN", "", Me.Handle.ToInt32)
        End If
    End Sub
    Private Sub cboTIMFMT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboTIMFMT.SelectedIndexChanged
        ' Follows the same rules as the date format: the four named formats clear and disable the
        ' separator box.
        Select Case cboTIMFMT.Text
            Case "*USA", "*EUR", "*JIS", "*ISO"
                cboTIMSEP.SelectedIndex = -1
                cboTIMSEP.Enabled = False
            Case Else
                cboTIMSEP.Enabled = True
                If cboTIMSEP.SelectedIndex = -1 Then
                    cboTIMSEP.SelectedIndex = 0
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Buttons 0 to 3 browse for the output queue, job queue, job description and option file, and
    ''' write the choice back into the matching name and library boxes.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        ' CancelError makes a cancelled dialog raise an error. This jumps to the end label before
        ' the write-back lines run, so the boxes keep their old values.
        On Error GoTo Browse

        With dftConnection.SEQUELdialog
            .HelpContextID = Me.HelpProvider1.GetHelpKeyword(Me)
            .CancelError = True
            ' flags is reset on every click, so the additions made for the option file do not
            ' build up across clicks.
            .flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog
            .objectMustExist = True
            .CallingFormHwnd = Me.Handle.ToInt32
            Select Case Index
                Case 0

                    .DialogTitle = "Select output queue"
                    .objType = "*OUTQ"
                    .objSubtype = "*ALL"
                    .objLibrary = cboDefault(5).Text
                    ' A special value such as *JOB is not a real object name, so it is not passed
                    ' to the dialog as a starting name.
                    If Not cboDefault(1).Text.StartsWith("*") Then .objName = cboDefault(1).Text
                    .NameLabel = "Output queue:"
                    .ShowOpen(0)
                    cboDefault(5).Text = .objLibrary
                    cboDefault(1).Text = .objName
                Case 1
                    .DialogTitle = "Select job queue"
                    .objType = "*JOBQ"
                    .objSubtype = "*ALL"
                    .objLibrary = cboDefault(6).Text
                    If Not cboDefault(2).Text.StartsWith("*") Then .objName = cboDefault(2).Text
                    .NameLabel = "Job queue:"
                    .ShowOpen(0)
                    cboDefault(6).Text = .objLibrary
                    cboDefault(2).Text = .objName
                Case 2
                    .DialogTitle = "Select job description"
                    .objType = "*JOBD"
                    .objSubtype = "*ALL"
                    .objLibrary = cboDefault(7).Text
                    If Not cboDefault(3).Text.StartsWith("*") Then .objName = cboDefault(3).Text
                    .NameLabel = "Job description:"
                    .ShowOpen(0)
                    cboDefault(7).Text = .objLibrary
                    cboDefault(3).Text = .objName
                Case 3
                    .DialogTitle = "Select option file"
                    .objType = "*DBF"
                    .objSubtype = "*PF"
                    .objLibrary = cboDefault(8).Text
                    If Not cboDefault(4).Text.StartsWith("*") Then .objName = cboDefault(4).Text
                    .objMember = cboDefault(9).Text
                    .NameLabel = "File:"
                    .flags = .flags + 1 + 256
                    .ShowOpen(0)
                    cboDefault(8).Text = .objLibrary
                    cboDefault(4).Text = .objName
                    cboDefault(9).Text = .objMember
            End Select
        End With
        Exit Sub
Browse:
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFont.Click

        ChangeFont()

    End Sub

    Private Sub frmDefault_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The control arrays must exist before the other two calls index them, and the lists must
        ' be filled before LoadDefaults selects from them.
        LoadControlArrays()
        FillComboBoxes()
        LoadDefaults()
        isLoaded = True
    End Sub

    Private Sub frmDefault_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        isLoaded = False
    End Sub

    ''' <summary>
    ''' The designer's caption ends in "for "; the system is the one the caller set in dftConnection.
    ''' </summary>
    Private Sub frmDefault_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        sCluePrev = sClue
        sClue = "frmDefault_Activated"
        Me.Text = "SEQUEL Defaults for " & dftConnection.SystemName
        sClue = sCluePrev
    End Sub

    ''' <summary>
    ''' Clearing the WithEvents field detaches the list events, so lists from the connection no longer
    ''' reach the closed dialog; the caller sets it again before the next ShowDialog.
    ''' </summary>
    Private Sub frmDefault_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        sCluePrev = sClue
        sClue = "frmDefault_FormClosing"
        dftConnection = Nothing
        sClue = sCluePrev
    End Sub

    ''' <summary>
    ''' The Execute choice needs nothing when focus leaves it: cmdOK_Click reads optExecute(1).
    ''' </summary>
    Private Sub optExecute_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optExecute_0.Leave, _optExecute_1.Leave
        sCluePrev = sClue
        sClue = "frmDefault_optExecute_Leave"
        sClue = sCluePrev
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' The form's help keyword is parsed as a number to get the help context passed to
        ' ShowHelp.
        ShowHelp(CInt(Me.HelpProvider1.GetHelpKeyword(Me)))
    End Sub

    ''' <summary>
    ''' The named queues, job description and option file are checked on the host first. The
    ''' dialog's values then become the user's defaults on the host (SETDFT), and a changed product
    ''' library is saved in the registry, as the options dialog does.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Nothing is saved if any changed object fails its host check; the dialog then stays open
        ' with focus on the bad field.
        If Not ValidateDefaults() Then Exit Sub
        With dftConnection
            .DftPubAut = cboDefault(0).Text
            .DftDateFmt = cboDATFMT.Text
            .DftDateSep = ConvertDateSep(cboDATSEP.Text)
            .DftTimeFmt = cboTIMFMT.Text
            .DftTimeSep = ConvertTimeSep(cboTIMSEP.Text)
            .DftOutQname = cboDefault(1).Text
            .DftOutQLibrary = cboDefault(5).Text
            .DftJobQname = cboDefault(2).Text
            .DftJobQLibrary = cboDefault(6).Text
            .DftJobDName = cboDefault(3).Text
            .DftJobDLibrary = cboDefault(7).Text
            .DftOptFileName = cboDefault(4).Text
            .DftOptFileLibrary = cboDefault(8).Text
            .DftOptFileMember = cboDefault(9).Text
            .DftPrintFormType = cboForm.Text
            ' Val reads the leading digits, so empty text saves 0. A number above 32767 overflows
            ' CShort and raises an error.
            .DftFormLength = CShort(Val(txtPrint(0).Text))
            .DftFormWidth = CShort(Val(txtPrint(1).Text))
            .DftFormOverFlow = CShort(Val(txtPrint(2).Text))
            .DftLPI = CShort(Val(txtPrint(3).Text))
            .DftCPI = CShort(Val(txtPrint(4).Text))
            .DftPrintCopies = CShort(Val(txtPrint(5).Text))
            .DftPrintSummary = chkPrint(0).Checked
            .DftPrintHold = chkPrint(1).Checked
            .DftPrintSave = chkPrint(2).Checked
            .DftJoinType = cboJTYPE.Text
            .DftJoinOrder = cboJORDER.Text
            .DftUniqueKey = cboExecute(0).Text
            .DftNbrRcds = cboExecute(1).Text
            .DftIgnDecErr = chkIgnoreErrors.Checked
            .DftMbrReplace = optExecute(1).Checked
            .DftAuthChk = cboDesign(0).Text
            .DftFromLib = cboDesign(1).Text
            .DftViewCrtLib = cboDesign(2).Text
            .DftOutFileCrtLib = cboDesign(3).Text
            If .AllowUFI Then .DftTemplateLib = cboDesign(4).Text
            If .multiPlatformCapable Then
                .DftDataBase = cboDesign(5).Text
                If .SyntaxEnabled Then .DftSyntax = cboSyntax.Text
            End If
            ' The defaults are stored on the host only here, after every property above has been
            ' set.
            .SetUserDft()
        End With
        ' The product library names are compared without regard to case, so a change in case alone
        ' is not saved.
        If StrComp(curProdLib, cboProdLib.Text, CompareMethod.Text) <> 0 Then
            SaveProductLibrary((dftConnection.SystemName), (cboProdLib.Text))
            safeMsgBox("You must restart ViewPoint for this change to take effect.", MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The print boxes hold numbers (form length, width, overflow, lines and characters per inch,
    ''' copies), so only digits and Backspace are taken.
    ''' </summary>
    Private Sub txtPrint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsDigit(eventArgs.KeyChar) AndAlso eventArgs.KeyChar <> ControlChars.Back Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Lists asked for by the drop-downs arrive here, addressed to this form's handle. An empty
    ''' name ends a list.
    ''' </summary>
    Private Sub dftConnection_GotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles dftConnection.GotAS400object
        ' Events carrying another window's handle are ignored, so lists requested by other forms
        ' on the same connection do not reach these boxes.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                ' The event may be raised off the UI thread, so the call is moved onto the form's
                ' thread before any combo box is touched. Only the name and type are passed on.
                Me.Invoke(New GotListEntryDelegate(AddressOf InnerGotAS400object), New Object() {ObjectName, ObjectType})
            Else
                InnerGotAS400object(ObjectName, ObjectType)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The empty name that ends a list undoes the wait cursor set when the list was requested.
    ''' Object types with no matching box are ignored.
    ''' </summary>
    Private Sub InnerGotAS400object(ByRef ObjectName As String, ByRef ObjectType As String)
        If ObjectName = "" Then
            CursorReset(True)
            Exit Sub
        End If
        Select Case ObjectType
            Case "*OUTQ" : CheckAndAddToCombo(cboDefault(1), ObjectName)
            Case "*JOBQ" : CheckAndAddToCombo(cboDefault(2), ObjectName)
            Case "*JOBD" : CheckAndAddToCombo(cboDefault(3), ObjectName)
            ' Files arrive under either type name and both go to the option file box.
            Case "*DBF", "*FILE" : CheckAndAddToCombo(cboDefault(4), ObjectName)
            Case "*PRDDFN" : CheckAndAddToCombo(cboProdLib, ObjectName)
        End Select
    End Sub

    Private Sub dftConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles dftConnection.GotLibrary
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                ' An empty second argument fills the two-string delegate signature that all three
                ' list handlers share.
                Me.Invoke(New GotListEntryDelegate(AddressOf InnerGotLibrary), New Object() {LibraryName, ""})
            Else
                InnerGotLibrary(LibraryName, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' One library list serves every library box of the dialog.
    ''' </summary>
    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef unused As String)
        If LibraryName = "" Then
            CursorReset(True)
            Exit Sub
        End If
        ' Library boxes 5 to 8 and design boxes 1 to 4 all get each library, including a design
        ' box that LoadDefaults disabled.
        For i As Short = 5 To 8
            CheckAndAddToCombo(cboDefault(i), LibraryName)
        Next
        For i As Short = 1 To 4
            CheckAndAddToCombo(cboDesign(i), LibraryName)
        Next
    End Sub

    Private Sub dftConnection_GotFileMember(ByRef library As String, ByRef file As String, ByRef member As String, ByRef MemberText As String, ByRef EventTarget As Integer) Handles dftConnection.GotFileMember
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                ' Only the member name is passed on; the library and file sent with the event are
                ' not used.
                Me.Invoke(New GotListEntryDelegate(AddressOf InnerGotFileMember), New Object() {member, ""})
            Else
                InnerGotFileMember(member, "")
            End If
        End If
    End Sub

    Private Sub InnerGotFileMember(ByRef member As String, ByRef unused As String)
        If member = "" Then
            CursorReset(True)
        Else
            CheckAndAddToCombo(cboDefault(9), member)
        End If
    End Sub

    ''' <summary>
    ''' The Contains check stops a repeated fetch from adding the same entry twice.
    ''' </summary>
    Private Sub CheckAndAddToCombo(ByVal control As ComboBox, ByVal addValue As String)
        If Not control.Items.Contains(addValue) Then control.Items.Add(addValue)
    End Sub

    ''' <summary>
    ''' Shared by the three Inner handlers so that Invoke can call any of them with two strings.
    ''' </summary>
    Private Delegate Sub GotListEntryDelegate(ByRef Name As String, ByRef ObjectType As String)

End Class

