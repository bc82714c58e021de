Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' This page-setup dialog edits the header and footer text, the four margins and the
''' RepeatFrozenRows choice for the viewer grid.
''' </summary>
Friend Class frmPage
	Inherits System.Windows.Forms.Form
	
    Public myFrmView As frmViewer
    Public mbNewGrid As Boolean
	
    ''' <summary>
    ''' These are the minimum margins, in twips, that the printer can print. Y applies to top and
    ''' bottom, X to left and right.
    ''' </summary>
    Private sglUnPrtX As Single
    Private sglUnPrtY As Single
	
    Private lblFooter(2) As System.Windows.Forms.Label
    Private lblHeader(2) As System.Windows.Forms.Label

	Private Sub LoadControlArrays()
		
        lblFooter(0) = _lblFooter_0
        lblFooter(1) = _lblFooter_1
        lblFooter(2) = _lblFooter_2
		
        lblHeader(0) = _lblHeader_0
        lblHeader(1) = _lblHeader_1
        lblHeader(2) = _lblHeader_2
		
	End Sub

	''' <summary>
	''' This strips the trailing inch mark that TwipToInch appends, so the text can round-trip. For
	''' example, 0.75" becomes 0.75 * 1440 = 1080 twips. Empty or non-numeric text gives 0,
	''' and CDbl reads the text in the current culture.
	''' </summary>
	Private Function InchToTwip(ByVal sInch As String) As Single
		
        If Strings.Right(sInch, 1) = ControlChars.Quote Then
            sInch = Strings.Left(sInch, Len(sInch) - 1)
        End If
        If IsNumeric(sInch) Then
            InchToTwip = (CDbl(sInch) * CDbl(1440))
        End If
		
	End Function

	Private Sub PageApply()
		
		Dim oPrintSettings As MidaVan.SGPrintSettings
        'UPGRADE_WARNING: Couldn't resolve default property of object myFrmView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings = myFrmView.grdView.PrintSettings
		
        ' Only the left-aligned boxes are applied. The center and right boxes are hidden in
        ' PageLoad and their text is never read.
        oPrintSettings.HeaderText = txtHeader.Text
        'UPGRADE_WARNING: Couldn't resolve default property of object PageHeaderFooterHeight(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.HeaderHeight = PageHeaderFooterHeight("PageHeader", txtHeader.Text)
		
        oPrintSettings.FooterText = txtFooter.Text
        'UPGRADE_WARNING: Couldn't resolve default property of object PageHeaderFooterHeight(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.FooterHeight = PageHeaderFooterHeight("PageFooter", txtFooter.Text)
		
        'UPGRADE_WARNING: Couldn't resolve default property of object InchToTwip(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.MarginBottom = InchToTwip(txtBMarg.Text)
        'UPGRADE_WARNING: Couldn't resolve default property of object InchToTwip(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.MarginLeft = InchToTwip(txtLMarg.Text)
        'UPGRADE_WARNING: Couldn't resolve default property of object InchToTwip(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.MarginRight = InchToTwip(txtRMarg.Text)
        'UPGRADE_WARNING: Couldn't resolve default property of object InchToTwip(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oPrintSettings.MarginTop = InchToTwip(txtTMarg.Text)
		
        ' The Landscape option stands for RepeatFrozenRows = True.
        If _optOrient_1.Checked Then
            oPrintSettings.RepeatFrozenRows = True
        Else
            oPrintSettings.RepeatFrozenRows = False
        End If
		
		oPrintSettings = Nothing
		
	End Sub
    Private Function PageHeaderFooterHeight(ByVal sStyle As String, ByVal sText As String) As Single
        Dim sFont As System.Drawing.Font
        Dim tsFontStyle As System.Drawing.FontStyle
        ' The grid must have a style with this name, either PageHeader or PageFooter.
        Dim o_sgFont As stdole.IFontDisp = myFrmView.grdView.Styles(sStyle).Font

        sFont = Me.Font

        ' Only bold and italic are carried over from the grid font. Underline and strikeout are
        ' dropped.
        tsFontStyle = 0

        If o_sgFont.Bold Then
            tsFontStyle = FontStyle.Bold
        End If

        If o_sgFont.Italic Then
            tsFontStyle = tsFontStyle Or FontStyle.Italic
        End If

        sFont = New Font(o_sgFont.Name, Convert.ToSingle(o_sgFont.Size), tsFontStyle)

        o_sgFont = Nothing
        ' The hidden picSizer is used only as a surface for measuring text in the grid's font.
        picSizer.Font = sFont
        ' This adds 15% to the measured text height. For example, a measured 200 gives 230.
        PageHeaderFooterHeight = UpgradeSupport.TextHeight(picSizer, sText) * 1.15
    End Function

    Private Sub PageLoad()
		
        'with the common dialog control (added with SEQUEL.VB.Viewer.PrintDialog),
        'the verification that the printer has properly set the Margin and
        'santify checking on actual Left and Top fails because of the way
        'Common Dialog retrieves information from the printers. However with
        'classic printing, the printer class verifies that the margins are
        'within the limits of the printer. In the following code the class
        'is utilized to set the minimum size of the margins in twips
        ' necessary to prevent printing outside the physical page of the printer
        'the class utilized is a modified version of that found in VB6 classic
        'printing.

        On Error Resume Next

		
		Dim objClassicPrint As Object
		objClassicPrint = CreateObject("SEQUEL_Printer.ClassicPrint")

        With objClassicPrint
            'margin is read only, this sets the units used for setting
            'the margins in the class.
            .ScaleMode = 1  'twips

            ' This is the unprintable offset on each side, in twips: half the gap between the
            ' physical width and the printable width. For example, a Width of 12240 and a
            ' ScaleWidth of 11760 give 240 twips, shown as 0.17".
            sglUnPrtX = ((.Width - .ScaleWidth) / 2)
            ' A zero offset becomes 0.5 inch, which is 720 twips.
            If sglUnPrtX = 0 Then sglUnPrtX = InchToTwip((0.5))
            sglUnPrtY = ((.Height - .ScaleHeight) / 2)
            If sglUnPrtY = 0 Then sglUnPrtY = InchToTwip((0.5))

        End With

        objClassicPrint = Nothing

        txtHeaderC.Visible = False
        txtHeaderR.Visible = False
        txtFooterC.Visible = False
        txtFooterR.Visible = False
        ' The left box is stretched across the whole frame with equal side gaps. For example, 489
        ' - 2 * 5 = 479.
        txtHeader.Width = fraHeader.Width - (txtHeader.Left * 2)
        txtFooter.Width = txtHeader.Width

        'initialize all labels as invisible, left, center, right settings now hidden (many backward comatability considerations)
        Dim iLblIdx As Short
        For iLblIdx = 0 To 2
            lblHeader(iLblIdx).Visible = False
            lblFooter(iLblIdx).Visible = False
        Next

        'UPGRADE_WARNING: Couldn't resolve default property of object myFrmView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim oPrintSettings As MidaVan.SGPrintSettings = myFrmView.grdView.PrintSettings

        txtHeader.Text = oPrintSettings.HeaderText
        txtFooter.Text = oPrintSettings.FooterText

        ' Only the Landscape button raises CheckedChanged here, because Portrait is already
        ' checked by the designer. That handler writes RepeatFrozenRows back to grdView and calls
        ' SetViewDefaultHeaderFooter before the user presses OK.
        If oPrintSettings.RepeatFrozenRows Then
            _optOrient_1.Checked = True
        Else
            _optOrient_0.Checked = True
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        txtBMarg.Text = TwipToInch(oPrintSettings.MarginBottom)
        'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        txtLMarg.Text = TwipToInch(oPrintSettings.MarginLeft)
        'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        txtRMarg.Text = TwipToInch(oPrintSettings.MarginRight)
        'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        txtTMarg.Text = TwipToInch(oPrintSettings.MarginTop)

        oPrintSettings = Nothing

		Dim bBusy_Renamed As Boolean
		Dim iFitCount_Renamed As Integer
		
        ShowProcessing(bBusy_Renamed, iFitCount_Renamed, 0)
		
	End Sub

    ''' <summary>
    ''' This rounds to two decimals and appends an inch mark. For example, 1080 twips gives 0.75".
    ''' InchToTwip accepts the mark back.
    ''' </summary>
    Private Function TwipToInch(ByVal sglTwipCount As Single) As String
        TwipToInch = FormatNumber(sglTwipCount / 1440, 2) & ControlChars.Quote
    End Function

    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub


	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		
		PageApply()
		
		Me.Close()
		
	End Sub

    Private Sub frmPage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The label arrays must be filled before PageLoad indexes them.
        LoadControlArrays()

        If startupFormLoaded Then
            frmStart.Close()
        End If

        ' The caller must set myFrmView before the form loads. Without it the boxes keep their
        ' designer defaults and both minimums stay 0, so any margin of zero or more passes.
        If Not myFrmView Is Nothing Then
            PageLoad()
        End If
    End Sub

    ''' <summary>
    ''' This hides Form.Close, so both the OK and Cancel paths also close frmStart when
    ''' startupFormLoaded is set.
    ''' </summary>
    Private Sub Close()
        MyBase.Close()

        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

	Private Sub txtBMarg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
        If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtBMarg.Text) < sglUnPrtY Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Bottom margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtBMarg.Focus()
            End If
        End If
		
	End Sub


	Private Sub txtLMarg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtLMarg.Text) < sglUnPrtX Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Left margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtLMarg.Focus()
            End If
        End If
		
	End Sub


	Private Sub txtRMarg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtRMarg.Text) < sglUnPrtX Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Right margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtRMarg.Focus()
            End If
        End If
		
	End Sub


	Private Sub txtTMarg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtTMarg.Text) < sglUnPrtY Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Top margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtTMarg.Focus()
            End If
        End If
		
	End Sub


	''' <summary>
	''' The change goes to grdView at once, not in PageApply, so closing with Cancel does not
	''' restore the earlier RepeatFrozenRows value.
	''' </summary>
	Private Sub _optOrient_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optOrient_0.CheckedChanged
        If sender.Checked Then
            _imgOrient_1.Visible = False
            _imgOrient_0.Visible = True

            'UPGRADE_WARNING: Couldn't resolve default property of object myFrmView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Me.myFrmView Is Nothing = False Then

                myFrmView.grdView.PrintSettings.RepeatFrozenRows = False

                PrintDlg.SetViewDefaultHeaderFooter(myFrmView)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The change goes to grdView at once, not in PageApply, so closing with Cancel does not
    ''' restore the earlier RepeatFrozenRows value.
    ''' </summary>
    Private Sub _optOrient_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optOrient_1.CheckedChanged
        If sender.Checked Then
            _imgOrient_0.Visible = False
            _imgOrient_1.Visible = True
            'UPGRADE_WARNING: Couldn't resolve default property of object myFrmView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Me.myFrmView Is Nothing = False Then
                'UPGRADE_WARNING: Couldn't resolve default property of object myFrmView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                myFrmView.grdView.PrintSettings.RepeatFrozenRows = True

                PrintDlg.SetViewDefaultHeaderFooter(myFrmView)
            End If
        End If
	End Sub


    Private Sub txtBMarg_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBMarg.GotFocus
        txtBMarg.SelectAll()
    End Sub
    Private Sub txtBMarg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBMarg.LostFocus
        ' The check is skipped while Cancel is the active control, so the dialog can still close
        ' with a margin that is too small.
        If Me.ActiveControl Is btnCancel = False Then
            ' The test is strictly less than, so a margin equal to the printer minimum is
            ' accepted. Top and bottom are checked against sglUnPrtY, left and right against
            ' sglUnPrtX.
            If InchToTwip(txtBMarg.Text) < sglUnPrtY Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Bottom margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                txtBMarg.Text = TwipToInch(sglUnPrtY)
                txtBMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtLMarg_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLMarg.GotFocus
        txtLMarg.SelectAll()
    End Sub
    Private Sub txtLMarg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLMarg.LostFocus
        If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtLMarg.Text) < sglUnPrtX Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Left margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                txtLMarg.Text = TwipToInch(sglUnPrtX)
                txtLMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtRMarg_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRMarg.GotFocus
        txtRMarg.SelectAll()
    End Sub
    Private Sub txtRMarg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRMarg.LostFocus
        If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtRMarg.Text) < sglUnPrtX Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Right margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                txtRMarg.Text = TwipToInch(sglUnPrtX)
                txtRMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtTMarg_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTMarg.GotFocus
        txtTMarg.SelectAll()
    End Sub
    Private Sub txtTMarg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTMarg.LostFocus
        If Me.ActiveControl Is btnCancel = False Then
            If InchToTwip(txtTMarg.Text) < sglUnPrtY Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                safeMsgBox("Top margin value must be greater than the smallest value supported by your printer (" & TwipToInch(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                'UPGRADE_WARNING: Couldn't resolve default property of object TwipToInch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                txtTMarg.Text = TwipToInch(sglUnPrtY)
                txtTMarg.Focus()
            End If
        End If
    End Sub


#Region "Application Helper Function"
    ''' <summary>
    ''' The F1 key opens the active control's help keyword when it has one. Otherwise it falls back
    ''' to the form's keyword.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.F1 Then
            'just set the topic number because a ctrl with the focus context sensitive help should override the form assigned help in this case
            Dim strTopicID As String = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If strTopicID Is Nothing OrElse strTopicID.Trim.Length = 0 Then
                strTopicID = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(strTopicID)
            ProcessCmdKey = True
        Else
            ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
#End Region

End Class
