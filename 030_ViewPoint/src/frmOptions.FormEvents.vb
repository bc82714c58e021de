' Fills an options dialog from stored registry settings and the active connection, then reacts to
' user edits in it. The Load handler reads each setting into its control and keeps the loaded
' value in the control's Tag, setting _readyForUserEvents only once everything is filled. Check
' handlers for the qualification and qualifier option groups stop one conflicting combination and
' ask before changing the qualification preference. The product-library combo is filled by an
' asynchronous object request whose results come back through the GotAS400object event and are
' marshalled to the UI thread. Of the IFrmViewer members, only grdView works here; the others
' throw.
Option Explicit On
Imports OBTARIX.SEQUEL.DataQCom
Imports SEQUEL.Data
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Partial Friend Class frmOptions
    Inherits System.Windows.Forms.Form
    Implements ViewPoint.IFrmViewer

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        LoadControlArrays()

        ' Each configured system goes into cboSystems, and the one matching the saved default
        ' system is selected without regard to case.
        Dim systems() As String = ActiveConnections.ConfiguredSystems

        Dim i As Short
        Dim prp As Short = modRegistry.GetShowFilePropFlags
        Dim sort As Short = modRegistry.GetSortFilePropFlags
        Dim LastDSN As String = modRegistry.GetDefaultSystem
        Dim FieldProp As Short = modRegistry.GetShowFieldPropFlags
        Dim FieldPropVal As Short = 2048
        chkrepomode.Visible = True
        txtSwsUrl.Visible = True

        SSTab1.SelectedIndex = 0

        cboSystems.Items.Clear()
        For i = 0 To CType(UBound(systems), Short)
            cboSystems.Items.Add(systems(i))
            If UCase(systems(i)) = UCase(LastDSN) Then
                Me.cboSystems.SelectedIndex = i
            End If
        Next i

        ' If no entry matched the saved default, the first entry is selected, so a non-empty list
        ' always has a selection.
        If Me.cboSystems.SelectedIndex = -1 And Me.cboSystems.Items.Count > 0 Then
            Me.cboSystems.SelectedIndex = 0
        End If

        Me.nudRecent.Value = CInt(modRegistry.GetRecentQty())
        Me.nudRecent.Tag = Me.nudRecent.Value

        Dim intKeepAlive As Integer = modRegistry.GetKeepAlive()
        ' A stored keep-alive below 1 means the feature is off. The text box still shows 300 as a
        ' starting value, while Tag records 0 as the loaded state.
        If intKeepAlive < 1 Then
            Me.chkKeepAlive.Checked = False
            Me.txtKeepAlive.Text = CStr(300)
            Me.txtKeepAlive.Tag = 0
        Else
            Me.chkKeepAlive.Checked = True
            Me.txtKeepAlive.Text = CStr(intKeepAlive)
            Me.txtKeepAlive.Tag = intKeepAlive
        End If
        Me.chkKeepAlive.Tag = Me.chkKeepAlive.Checked

        ' In VB, CInt(True) is -1, so Abs turns a True flag into 1 (CheckState.Checked) and False
        ' into 0 (Unchecked).
        Me.chkPhysicalOnly.CheckState = System.Math.Abs(CInt(modRegistry.GetPhysicalOnlyFlag))
        Me.chkPhysicalOnly.Tag = Me.chkPhysicalOnly.CheckState

        Me.chkrepomode.CheckState = System.Math.Abs(CInt(ActiveConnections.Mode = SEQUELconnections.enum_mode.repository))
        Me.chkrepomode.Tag = Me.chkrepomode.CheckState

        Dim swsUrl As String = modRegistry.GetSwsUrl
        ' The registry reader returns the literal "MISSING" when no URL is stored; it is shown as
        ' an empty box instead.
        If swsUrl = "MISSING" Then swsUrl = ""
        Me.txtSwsUrl.Text = swsUrl
        Me.txtSwsUrl.Tag = swsUrl

        If modRegistry.GetEnsureJoin() Then
            chkJoinOpt(0).CheckState = System.Windows.Forms.CheckState.Checked

        Else
            chkJoinOpt(0).CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
        chkJoinOpt(0).Tag = chkJoinOpt(0).CheckState

        If modRegistry.GetAutoJoin() Then
            chkJoinOpt(1).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkJoinOpt(1).CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        chkJoinOpt(1).Tag = chkJoinOpt(1).CheckState

        Me.txtEmail.Text = modRegistry.GetMessageEmail()

        ' The e-mail box is only ever unchecked here, never checked, so a non-empty address leaves
        ' chkEmail as the designer set it.
        If Me.txtEmail.Text = vbNullString Then Me.chkEmail.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' prp is decoded as a bit set from the highest value down, and the 16 bit is dropped. For
        ' example, 13 checks chkShow(3) (8), chkShow(2) (4) and chkShow(0) (1). Boxes are only
        ' checked here, never cleared.
        If prp >= 16 Then prp = CShort(prp - 16)
        If prp >= 8 Then
            chkShow(3).CheckState = System.Windows.Forms.CheckState.Checked
            prp = CShort(prp - 8)
        End If
        If prp >= 4 Then
            chkShow(2).CheckState = System.Windows.Forms.CheckState.Checked
            prp = CShort(prp - 4)
        End If
        If prp >= 2 Then
            chkShow(1).CheckState = System.Windows.Forms.CheckState.Checked
            prp = CShort(prp - 2)
        End If
        If prp >= 1 Then
            chkShow(0).CheckState = System.Windows.Forms.CheckState.Checked
            prp = CShort(prp - 1)
        End If

        ' A sort value of 0 selects nothing; otherwise the option button whose Tag equals the
        ' stored number is checked.
        If sort > 0 Then
            For i = 0 To 4
                If CDbl(optSort(i).Tag) = sort Then
                    optSort(i).Checked = True
                    Exit For
                End If
            Next i
        End If
        ' Sort choices 0 to 3 are usable only when the matching chkShow box is checked, and a
        ' disabled choice is also cleared. Choice 4 is left as set.
        For i = 0 To 3
            If chkShow(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                optSort(i).Enabled = True
            Else
                optSort(i).Enabled = False
                optSort(i).Checked = False
            End If
        Next i

        ' Decodes twelve bits into chkFieldProp(11) down to chkFieldProp(0), halving FieldPropVal
        ' from 2048 to 1 on each pass. For example, FieldProp 2049 checks boxes 11 and 0 and
        ' clears all the rest.
        For i = 11 To 0 Step -1
            If FieldProp >= FieldPropVal Then
                FieldProp = FieldProp - FieldPropVal
                chkFieldProp(i).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkFieldProp(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            FieldPropVal = CShort(FieldPropVal - FieldPropVal/2)
        Next

        ' The stored qualifier and qualification numbers are used directly as indexes into their
        ' option arrays.
        optQualifier(modRegistry.GetFileQualifier).Checked = True
        optQualification(modRegistry.GetQualificationPref).Checked = True

        If SystemName <> "" Then Me.cmdShowCustom.Text = "Edit &Custom Library List for " & SystemName

        Me.chkApplyToAll.Visible = False
        Me.chkApplyToAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' The apply-to-all box is shown, and checked by default, only when a designer with a view
        ' object is open.
        If objDesigner IsNot Nothing AndAlso objDesigner.dsnViewObj IsNot Nothing Then
            Me.chkApplyToAll.Visible = True
            Me.chkApplyToAll.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        SSTab1.TabPages(2).Enabled = True
        Dim regKey As RegistryKey
        Dim MaxRecsToPreview As String
        Dim CrystalFont As String
        Dim CrystalFontSize As String
        Dim CrystalPaperOrient As String
        Dim CrystalPaperSize As String
        Dim CrystalSuppressReportHdr As String
        Dim CrystalSuppressGroupHdr As String
        Dim CrystalExportHTML As String
        Dim CrystalExportXLS As String


        GridLoad()

        regKey = Nothing

        ' Crystal Export Options

        Me.cboPaperOrientation.Items.Clear()

        ' Defaults for the report and export settings, used whenever the per-system key or a value
        ' under it is absent.
        MaxRecsToPreview = "75"
        CrystalFont = "Arial"
        CrystalFontSize = "10"
        CrystalPaperOrient = "2"  'Landscape
        CrystalPaperSize = "Letter"
        CrystalSuppressReportHdr = "Y"
        CrystalSuppressGroupHdr = "Y"
        CrystalExportHTML = "4"      'Delimited
        CrystalExportXLS = "8"       'Data Only

        DebugPrint("LoadDefaults -34")

        ' The key is opened read-only and is per system. Each GetValue falls back to the default
        ' above when its value name is missing.
        regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, False)

        If regKey Is Nothing = False Then
            MaxRecsToPreview = CStr(regKey.GetValue("CRMaxRecsToPreview", MaxRecsToPreview))
            CrystalFont = CStr(regKey.GetValue("CRFontName", CrystalFont))
            CrystalFontSize = CStr(regKey.GetValue("CRFontSize", CrystalFontSize))
            CrystalPaperOrient = CStr(regKey.GetValue("CRPaperOrient", CrystalPaperOrient))
            CrystalPaperSize = CStr(regKey.GetValue("CRPaperSize", CrystalPaperSize))
            CrystalSuppressReportHdr = CStr(regKey.GetValue("CRSuppressReportHdr", CrystalSuppressReportHdr))
            CrystalSuppressGroupHdr = CStr(regKey.GetValue("CRSuppressGroupHdr", CrystalSuppressGroupHdr))
            CrystalExportHTML = CStr(regKey.GetValue("CRExportHTML", CrystalExportHTML))
            CrystalExportXLS = CStr(regKey.GetValue("CRExportXLS", CrystalExportXLS))
            regKey.Close()

        End If

        DebugPrint("LoadDefaults -36")

        txtMaxRecs.Text = MaxRecsToPreview
        With Me.lblFont
            ' The stored size string is parsed with CDec, and the label shows the font itself as a
            ' preview. Tag keeps the size text.
            .Font = New Drawing.Font(CrystalFont, CDec(CrystalFontSize))
            .Tag = CrystalFontSize
            .Text = CrystalFont & ", " & CrystalFontSize & "pt"
        End With

        DebugPrint("LoadDefaults -37")

        Me.cboPaperOrientation.Items.Add("Portrait")
        Me.cboPaperOrientation.Items.Add("Landscape")

        DebugPrint("LoadDefaults -39")

        Dim orient As Short = CShort(CrystalPaperOrient)

        DebugPrint("LoadDefaults -40")

        ' Only "1" gives Portrait; any other orientation value selects Landscape.
        If orient = 1 Then
            Me.cboPaperOrientation.SelectedIndex = 0
        Else
            Me.cboPaperOrientation.SelectedIndex = 1
        End If

        DebugPrint("LoadDefaults -42")

        ' "Y" selects the first (suppress) option of each pair, and any other value selects the
        ' second.
        If CrystalSuppressReportHdr = "Y" Then
            _optRptHdr_0.Checked = True
        Else
            _optRptHdr_1.Checked = True
        End If

        If CrystalSuppressGroupHdr = "Y" Then
            _optGrpHdr_0.Checked = True
        Else
            _optGrpHdr_1.Checked = True
        End If

        _optHTML_1.Checked = True

        ' Only the value "5" selects the first Excel option; the default "8" and any other value
        ' select the second.
        If CrystalExportXLS = "5" Then
            _optExcel_0.Checked = True
        Else
            _optExcel_1.Checked = True
        End If

        Me.cboProdLib.Visible = False
        Me._Label1_6.Visible = False
        ' The product-library combo and its label stay hidden unless the connection is in
        ' repository mode and a product library could be looked up.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            If getRepoModeProdLib() Then
                Me.cboProdLib.Visible = True
                Me.cboProdLib.Enabled = True
                Me._Label1_6.Visible = True
            End If
        End If

        ' Set last, after every control has been filled during load.
        _readyForUserEvents = True
    End Sub



    Private Sub frmOptions_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason


        ' Cancel is written back unchanged, so this handler never blocks closing.
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' When a grouping is removed, column 1 widens by the width of "EX"; for operation value 2, it
    ''' narrows by the same amount.
    ''' </summary>
    Private Sub grdView_AfterGroupChange(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_AfterGroupChangeEvent)

        If e.operation = MidaVan.sgGroupOperation.sgRemove Then
            Me.grdView.Columns.At(1).Width = Me.grdView.Columns.At(1).Width + UpgradeSupport.TextWidth(Me, "EX")
        ElseIf e.operation = CType(2, MidaVan.sgGroupOperation) Then
            Me.grdView.Columns.At(1).Width = Me.grdView.Columns.At(1).Width - UpgradeSupport.TextWidth(Me, "EX")
        End If

    End Sub


    ''' <summary>
    ''' With a tiled background, operation value 2 unhides the group's grouping column and a removal
    ''' hides the column. Separately, the width changes by the width of "W" in the opposite
    ''' direction to the AfterGroupChange adjustment.
    ''' </summary>
    Private Sub grdView_BeforeGroupChange(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_BeforeGroupChangeEvent)


        If Me.grdView.BkgPictureAlignment = MidaVan.sgPicAlignment.sgAlignTile Then
            If e.operation = CType(2, MidaVan.sgGroupOperation) Then
                Me.grdView.Columns.Item(Me.grdView.Groups.Item(CShort(e.groupOrColIndex)).GroupingColumn).Hidden = False
            ElseIf e.operation = MidaVan.sgGroupOperation.sgRemove Then
                Me.grdView.Columns.Item(e.groupOrColIndex).Hidden = True
            End If
        End If

        If e.operation = CType(2, MidaVan.sgGroupOperation) Then
            Me.grdView.Columns.Item(Me.grdView.Groups.Item(CShort(e.groupOrColIndex)).GroupingColumn).Width = Me.grdView.Columns.Item(Me.grdView.Groups.Item(CShort(e.groupOrColIndex)).GroupingColumn).Width - UpgradeSupport.TextWidth(Me, "W")
        ElseIf e.operation = MidaVan.sgGroupOperation.sgRemove Then
            Me.grdView.Columns.Item(e.groupOrColIndex).Width = Me.grdView.Columns.Item(e.groupOrColIndex).Width + UpgradeSupport.TextWidth(Me, "W")
        End If

    End Sub


    Private Sub grdView_ColMove(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_ColMoveEvent)
        ' Cancels every column drag, so the column order in grdView cannot be changed by the user.
        e.cancelMove = True

    End Sub

    ''' <summary>
    ''' Acts only for the button becoming checked, and only while focus is on a qualification
    ''' option, so changes made in code elsewhere don't run these checks. Choosing File.Field (index
    ''' 1) while qualifier 2 is checked is refused: OK moves the qualifier to 1, Cancel puts
    ''' qualification back to 0. If the new choice differs from the saved preference and
    ''' qualificationAutoJoinWarning returns False, the other button is checked again.
    ''' </summary>
    Private Sub optQualification_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If eventSender.Checked Then
            Dim Index As Short = GetControlArrayIndex(eventSender)

            ' moved this check from the click event as the keyboard
            ' can also cause the control's value to change
            If Not ActiveControl Is Nothing Then

                If ActiveControl.Name Like "_optQualification_#" Then

                    If Index = 1 Then
                        If optQualifier(2).Checked Then
                            If safeMsgBox("You cannot use numeric file qualifiers with File.Field qualification.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg) = MsgBoxResult.Ok Then
                                optQualifier(1).Checked = True
                            Else
                                optQualification(0).Checked = True
                            End If
                            Exit Sub
                        End If
                    End If
                    If GetQualificationPref() <> Index Then
                        If Not qualificationAutoJoinWarning() Then
                            If Index = 0 Then
                                optQualification(1).Checked = True
                            Else
                                optQualification(0).Checked = True
                            End If
                        End If
                    End If

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirror of the qualification check: picking qualifier 2 while qualification 1 is checked
    ''' gives the same prompt. OK switches qualification to 0; Cancel moves the qualifier back to 1.
    ''' </summary>
    Private Sub optQualifier_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If eventSender.Checked Then
            Dim Index As Short = GetControlArrayIndex(eventSender)

            ' moved this check from the click event as the keyboard
            ' can also cause the control's value to change

            If Not ActiveControl Is Nothing Then
                If ActiveControl.Name Like "_optQualifier_#" Then


                    If Index = 2 Then
                        If optQualification(1).Checked Then

                            If safeMsgBox("You cannot use numeric file qualifiers with File.Field qualification.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg) = MsgBoxResult.Ok Then
                                optQualification(0).Checked = True
                            Else
                                optQualifier(1).Checked = True
                            End If


                        End If
                    End If

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the help keyword for the selected tab. SetShowHelp is turned off so that F1 is handled
    ''' only by ProcessCmdKey.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        Static PreviousTab As Short = CType(Me.SSTab1.SelectedIndex, Short)

        Select Case SSTab1.SelectedIndex
            Case 0
                HelpProvider1.SetHelpKeyword(Me, CStr(48))

            Case 1
                HelpProvider1.SetHelpKeyword(Me, CStr(48))

            Case 2
                HelpProvider1.SetHelpKeyword(Me, CStr(1543))

        End Select
        HelpProvider1.SetShowHelp(Me, False)
        PreviousTab = CType(Me.SSTab1.SelectedIndex, Short)

    End Sub



    ''' <summary>
    ''' The only IFrmViewer member this form really provides; the others below throw, so callers
    ''' using the interface on this form may use grdView alone.
    ''' </summary>
    Private ReadOnly Property IFrmViewer_grdView() As AxMidaVan.AxSGGrid Implements IFrmViewer.grdView
        Get
            Return grdView
        End Get
    End Property



    Public Sub ApplyColAttributes(ByVal iCol As Short, Optional ByVal bApply As Boolean = True) Implements IFrmViewer.ApplyColAttributes
        Throw New NotImplementedException("ApplyColAttributes is not part of frmOptions.")
    End Sub

    Public ReadOnly Property lblGrpCalc() As System.Windows.Forms.Label Implements IFrmViewer.lblGrpCalc
        Get
            Throw New NotImplementedException("lblGrpCalcIFrmViewer is not part of frmOptions.")
        End Get
    End Property

    Public ReadOnly Property lblGrpCol() As System.Windows.Forms.Label Implements IFrmViewer.lblGrpCol
        Get
            Throw New NotImplementedException("lblGrpCol is not part of frmOptions.")
        End Get
    End Property

    Public ReadOnly Property lblGrpText() As System.Windows.Forms.Label Implements IFrmViewer.lblGrpText
        Get
            Throw New NotImplementedException("lblGrpText is not part of frmOptions.")
        End Get
    End Property

    Public Sub ApplyGroupTotal() Implements IFrmViewer.ApplyGroupTotal
        Throw New NotImplementedException("ApplyGroupTotal is not part of frmOptions.")
    End Sub

    Private Sub grdView_ColResize(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_ColResizeEvent) Handles grdView.ColResize

        ' Keeps every resized column at a width of at least 5.
        If Me.grdView.Columns.Item(e.colIndex).Width < 5 Then
            Me.grdView.Columns.Item(e.colIndex).Width = 5
        End If
    End Sub


    ''' <summary>
    ''' F1 opens help for the focused control's keyword, falling back to the form's tab keyword when
    ''' that is empty. Returning True consumes the key; all other keys take normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim helpID As String = HelpProvider1.GetHelpKeyword(ActiveControl)
            If helpID Is Nothing OrElse helpID.Trim.Length = 0 Then helpID = HelpProvider1.GetHelpKeyword(Me)
            ShowHelp(helpID)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' The interval label and box are shown only while keep-alive is on.
    ''' </summary>
    Private Sub chkKeepAlive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepAlive.CheckedChanged
        Me.lblKeepAlive.Visible = Me.chkKeepAlive.Checked
        Me.txtKeepAlive.Visible = Me.chkKeepAlive.Checked
    End Sub

    ''' <summary>
    ''' ByRef: the caller's string is normalized in place even when the connection fails. Trailing
    ''' blanks are trimmed and a final slash after "sws" is removed, so "…/sws/ " becomes "…/sws".
    ''' Returns False on a failed connection (after showing the error) or on an exception, which is
    ''' only logged.
    ''' </summary>
    Private Function validateSwsURL(ByRef inURL As String) As Boolean

        'create instance of sws server class
        Dim objSwsServer As New SEQUEL.Data.cSwsServer

        'initialize return value to false
        Dim retVal As Boolean = False

        'trim off any trailing spaces from submitted url
        Try
            inURL = inURL.Trim
            If inURL.EndsWith("sws/", StringComparison.CurrentCultureIgnoreCase) Then
                inURL = inURL.Substring(0, inURL.Length - 1)

            End If
        Catch ex As Exception

        End Try

        Try
            retVal = objSwsServer.ConnectToSwsServer(inURL)

            If Not retVal Then
                Dim errMsg As String = "Unable to connect to SWS server at " & inURL & vbCrLf & vbCrLf & "Error: " & objSwsServer.ErrorMsg & vbCrLf & vbCrLf & "The web server may be down or the url may be incorrect. Contact your administrator for assistance."
                DebugPrint(errMsg)
                MessageBox.Show(errMsg, "Unable to connect to SWS server.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        Catch ex As Exception
            DebugPrint("Error Validationg SWS URL")
        End Try

        Return retVal

    End Function

    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        ChangeFont()

    End Sub
    ''' <summary>
    ''' The dialog result isn't checked. On Cancel, fd.Font keeps the label's font, the Equals test
    ''' is True and nothing changes.
    ''' </summary>
    Private Sub ChangeFont()

        Dim fd As New FontDialog
        fd.Font = lblFont.Font

        fd.ShowColor = False
        fd.ShowApply = False
        fd.FontMustExist = True
        fd.ShowEffects = False

        fd.ShowDialog()

        If Not (fd.Font.Equals(lblFont.Font)) Then
            lblFont.Font = fd.Font
            lblFont.Text = fd.Font.Name + ", " + CStr(fd.Font.Size)
            lblFont.Tag = fd.Font.Size
        End If

    End Sub
    ''' <summary>
    ''' Returns False, leaving the combo hidden, when there is no auth token or no current
    ''' repository. Otherwise it stores the current repository host's product library in curProdLib
    ''' and shows it in the combo.
    ''' </summary>
    Private Function getRepoModeProdLib() As Boolean
        If ActiveConnections.SwsServer.AuthToken = "" Then
            Return False
        Else
            If frmExplorer.CurrentRepository Is Nothing Then
                Return False
            Else

                Me.curProdLib = GetProductLibrary(frmExplorer.CurrentRepository.host)
                Me.cboProdLib.Text = Me.curProdLib
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' The list is requested only on the first drop-down, while the combo is empty. The wait cursor
    ''' stays until the empty-name marker arrives in InnerGotAS400object. The form handle is passed
    ''' as the event target.
    ''' </summary>
    Private Sub cboProdLib_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboProdLib.DropDown
        If Me.cboProdLib.Items.Count = 0 Then
            CursorWait()
            dftConnection.GetAS400objects("*ALLUSR", "SEQUEL", "*PRDDFN", "", Me.Handle.ToInt32)
        End If
    End Sub

    Private Sub dftConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles dftConnection.GotAS400object

        ' Results are shared with other requesters, so only those tagged with this form's handle
        ' are used. They are marshalled to the UI thread before the combo is touched.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), New Object() {objectName, ObjectType})
            Else
                InnerGotAS400object(objectName, ObjectType)
            End If
        End If

    End Sub

    Private Sub InnerGotAS400object(ByRef objectName As String, ByRef ObjectType As String)

        ' An empty object name ends the list and restores the cursor; only entries of type
        ' "*PRDDFN" are added.
        If objectName <> "" Then

            Select Case ObjectType
                Case "*PRDDFN"
                    CheckAndAddToCombo(Me.cboProdLib, objectName)

            End Select


        Else
            Dim mouseAlreadySet As Boolean = False
            CursorReset(mouseAlreadySet)
        End If

    End Sub

    ''' <summary>
    ''' Adds a value only if the combo doesn't already hold it, so repeated results don't create
    ''' duplicate entries.
    ''' </summary>
    Private Sub CheckAndAddToCombo(ByVal control As ComboBox, ByVal addValue As String)
        If Not control.Items.Contains(addValue) Then
            control.Items.Add(addValue)
        End If
    End Sub

    ''' <summary>
    ''' Its ByRef signature matches InnerGotAS400object, so Invoke can target that method.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef objectName As String, ByRef ObjectType As String)

End Class
