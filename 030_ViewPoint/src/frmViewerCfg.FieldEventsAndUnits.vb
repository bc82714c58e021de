' Handles control events on the viewer configuration form and converts measurements between
' inches, twips and pixels. When a margin box loses focus, its value is checked against the
' printer's smallest margin, which sglUnPrtX and sglUnPrtY hold in twips. The InchToTwip and
' TwipToInch helpers do the conversion, using screen DPI that the PixelsPerInch properties cache.
' Editing header or footer text grows the matching height box through PixelToInchY. Changing tabs
' sets the form's help keyword, and ProcessCmdKey falls back to it on F1 when the focused control
' has none.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmViewerCfg
    Inherits System.Windows.Forms.Form

    Private Sub tabOptions_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tabOptions.SelectedIndexChanged
        Static iCurTab As Short = tabOptions.SelectedIndex

        ' Each tab index gets its own help keyword on the form, and an index above 4 keeps the
        ' previous keyword. ProcessCmdKey reads this keyword when F1 is pressed on a control that
        ' has none of its own.
        Select Case tabOptions.SelectedIndex
            Case 0
                HelpProvider1.SetHelpKeyword(Me, 1530)
            Case 1
                HelpProvider1.SetHelpKeyword(Me, 1532)
            Case 2
                HelpProvider1.SetHelpKeyword(Me, 1536)
            Case 3
                HelpProvider1.SetHelpKeyword(Me, 1538)
            Case 4
                HelpProvider1.SetHelpKeyword(Me, 1540)
        End Select

        ' Turns off the HelpProvider's own help display for the form, so F1 help comes only from
        ' ProcessCmdKey.
        HelpProvider1.SetShowHelp(Me, False)

        iCurTab = tabOptions.SelectedIndex
    End Sub

    Private Sub tvMarkers_AfterCollapse(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvMarkers.AfterCollapse

        Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
        ColCondDisplay()
    End Sub

    Private Sub tvMarkers_AfterExpand(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvMarkers.AfterExpand
        ' Acts only when the tree has focus, so an expand done from code while the tree is
        ' unfocused neither moves the selection nor calls ColCondDisplay.
        If Me.ActiveControl Is tvMarkers Then
            Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
            tvMarkers.SelectedNode = Node
            ColCondDisplay()
        End If

    End Sub

    Private Sub tvMarkers_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tvMarkers.MouseDown

        Dim sButtons As Short = eventArgs.Button \ &H100000
        Dim sShift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        ' Selects the node under the pointer on any mouse button, so the node is already selected
        ' when NodeMouseClick calls ColCondDisplay. A press on empty space leaves the selection
        ' unchanged.
        Dim Node As System.Windows.Forms.TreeNode = tvMarkers.GetNodeAt(eventArgs.X, eventArgs.Y)

        If Not Node Is Nothing Then
            tvMarkers.SelectedNode = Node
        End If

    End Sub

    Private Sub tvMarkers_NodeClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvMarkers.NodeMouseClick
        Dim ParentNode As System.Windows.Forms.TreeNode = eventArgs.Node.Parent

        ' The click event gets no guaranteed selection of its own, so it relies on the selection
        ' set by MouseDown.
        ColCondDisplay()
    End Sub

    Private Sub txtBMarg_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtBMarg.Leave

        ' Skips the check when focus has moved to Cancel, so the user can leave the form without
        ' being forced to fix the value.
        If Not Me.ActiveControl Is cmdCancel Then
            ' Both sides of the comparison are in twips. An empty box counts as 0, so it always
            ' fails when sglUnPrtY is positive. The message converts the limit back to inches, for
            ' example "0.25"".
            If InchToTwipY(txtBMarg.Text) < sglUnPrtY Then
                safeMsgBox("Bottom margin value must be greater than the smallest value supported by your printer (" & TwipToInchY(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                ' Puts focus back in the box so the user must enter a valid margin before moving
                ' on.
                txtBMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtCondVal1_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtCondVal1.TextChanged
        ' Runs on every keystroke, so ColCondChange sees each partial value as it is typed.
        ColCondChange()

    End Sub


    Private Sub txtCondVal2_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtCondVal2.TextChanged
        ColCondChange()

    End Sub

    Private Sub txtLMarg_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtLMarg.Leave
        If Not Me.ActiveControl Is cmdCancel Then
            If InchToTwipX(txtLMarg.Text) < sglUnPrtX Then
                safeMsgBox("Left margin value must be greater than the smallest value supported by your printer (" & TwipToInchX(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtLMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtRMarg_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRMarg.Leave
        If Not Me.ActiveControl Is cmdCancel Then
            If InchToTwipX(txtRMarg.Text) < sglUnPrtX Then
                safeMsgBox("Right margin value must be greater than the smallest value supported by your printer (" & TwipToInchX(sglUnPrtX) & ")", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtRMarg.Focus()
            End If
        End If
    End Sub

    Private Sub txtRptFooter_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRptFooter.TextChanged
        Dim RptFooterHt As String = txtRptFooterHt.Text

        ' Makes the conversion below read 0 for an empty box, and a trailing inch mark is removed
        ' so Val reads the number.
        If RptFooterHt = "" Then RptFooterHt = "0"

        If VB.Right(RptFooterHt, 1) = """" Then
            RptFooterHt = VB.Left(RptFooterHt, Len(RptFooterHt) - 1)
        End If

        Dim PgHF1 As Single = PageHeaderFooterHeight("PageFooter", txtRptFooter.Text)
        ' Grows the height box only when the text needs more pixels than it allows, and never
        ' shrinks it. With 96 pixels per inch on both axes, a box holding 0.5" allows 48 px, so
        ' text needing 72 px sets the box to 0.75".
        If PgHF1 > Val(RptFooterHt) * PixelsPerInchY Then
            txtRptFooterHt.Text = PixelToInchY(CInt(PgHF1))
        End If
    End Sub

    Private Sub txtRptHeader_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRptHeader.TextChanged
        Dim RptHeaderHt As String = txtRptHeaderHt.Text

        If VB.Right(RptHeaderHt, 1) = """" Then
            RptHeaderHt = VB.Left(RptHeaderHt, Len(RptHeaderHt) - 1)
        End If

        ' Same grow-only rule as the footer. Val of an empty box is 0, so any positive needed
        ' height replaces it.
        Dim PgHF2 As Single = PageHeaderFooterHeight("PageHeader", txtRptHeader.Text)
        If PgHF2 > Val(RptHeaderHt) * PixelsPerInchY Then
            txtRptHeaderHt.Text = PixelToInchY(CInt(PgHF2))
        End If
    End Sub

    Private Sub txtTMarg_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtTMarg.Leave
        If Not Me.ActiveControl Is cmdCancel Then
            If InchToTwipY(txtTMarg.Text) < sglUnPrtY Then
                safeMsgBox("Top margin value must be greater than the smallest value supported by your printer (" & TwipToInchY(sglUnPrtY) & ").", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                txtTMarg.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a .NET Font from a COM font, using its name and size and combining its style flags.
    ''' </summary>
    Private Function cvtFont(ByVal inFont As stdole.IFontDisp) As System.Drawing.Font

        Dim retData As System.Drawing.FontStyle
        If inFont.Italic Then
            ' Each FontStyle flag is a separate bit, so adding them works like Or. Bold plus
            ' Italic gives 1 + 2 = 3.
            retData = retData + System.Drawing.FontStyle.Italic
        End If
        If inFont.Bold Then
            retData = retData + System.Drawing.FontStyle.Bold
        End If
        If inFont.Strikethrough Then
            retData = retData + System.Drawing.FontStyle.Strikeout
        End If
        If inFont.Underline Then
            retData = retData + System.Drawing.FontStyle.Underline
        End If
        Return New System.Drawing.Font(inFont.Name, CSng(inFont.Size), retData)

    End Function

    Private Sub btnOdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdd.Click
        ' Opens the dialog on the swatch's current colour, and the swatch's BackColor stores the
        ' choice only when the user clicks OK.
        Dim ColDlgOdd As New ColorDialog
        ColDlgOdd.Color = clrOdd.BackColor
        If ColDlgOdd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clrOdd.BackColor = ColDlgOdd.Color
        End If

    End Sub
    Private Sub btnEven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEven.Click
        Dim ColDlgEven As New ColorDialog
        ColDlgEven.Color = clrEven.BackColor
        If ColDlgEven.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clrEven.BackColor = ColDlgEven.Color
        End If
    End Sub
    Private Sub btnGridlines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridlines.Click
        Dim ColDlgGridline As New ColorDialog
        ColDlgGridline.Color = clrGridlines.BackColor
        If ColDlgGridline.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clrGridlines.BackColor = ColDlgGridline.Color
        End If
    End Sub

    Private Sub btnBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackground.Click
        Dim ColDlgBack As New ColorDialog
        ColDlgBack.Color = clrBackground.BackColor
        If ColDlgBack.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clrBackground.BackColor = ColDlgBack.Color
            ' The background and foreground buttons also call StyleChangeCache. The odd, even and
            ' gridline buttons only change their swatch.
            Call StyleChangeCache()

        End If
    End Sub
    Private Sub btnForeground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForeground.Click
        Dim ColDlgFrgd As New ColorDialog
        ColDlgFrgd.Color = clrForeground.BackColor
        If ColDlgFrgd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clrForeground.BackColor = ColDlgFrgd.Color
            Call StyleChangeCache()

        End If
    End Sub
    ''' <summary>
    ''' Turns an OLE colour into a .NET Color. Values with the high bit set are system colour
    ''' indexes mapped to KnownColor, and any other value is read as an OLE BGR value.
    ''' </summary>
    Private Function toNetColor(ByVal c As Long) As System.Drawing.Color
        Dim retColor As System.Drawing.Color = System.Drawing.Color.White
        Try
            Select Case c
                ' The Integer literal widens to the negative Long -2147483648, and the L literal
                ' is +2147483648. Listing both matches a system colour index whether it arrived
                ' sign-extended or as an unsigned Long.
                Case &H80000000, &H80000000L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ScrollBar)
                Case &H80000001, &H80000001L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Desktop)
                Case &H80000002, &H80000002L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ActiveCaption)
                Case &H80000003, &H80000003L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.InactiveCaption)
                Case &H80000004, &H80000004L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Menu)
                Case &H80000005, &H80000005L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Window)
                Case &H80000006, &H80000006L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.WindowFrame)
                Case &H80000007, &H80000007L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.MenuText)
                Case &H80000008, &H80000008L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.WindowText)
                Case &H80000009, &H80000009L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ActiveCaptionText)
                Case &H8000000A, &H8000000AL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ActiveBorder)
                Case &H8000000B, &H8000000BL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.InactiveBorder)
                Case &H8000000C, &H8000000CL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.AppWorkspace)
                Case &H8000000D, &H8000000DL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Highlight)
                Case &H8000000E, &H8000000EL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.HighlightText)
                Case &H8000000F, &H8000000FL
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Control)
                Case &H80000010, &H80000010L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ControlDark)
                Case &H80000011, &H80000011L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.GrayText)
                Case &H80000012, &H80000012L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ControlText)
                Case &H80000013, &H80000013L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.InactiveCaptionText)
                Case &H80000014, &H80000014L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ControlLightLight)
                Case &H80000015, &H80000015L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ControlDarkDark)
                Case &H80000016, &H80000016L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.ControlLight)
                Case &H80000017, &H80000017L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.InfoText)
                Case &H80000018, &H80000018L
                    retColor = Color.FromKnownColor(Drawing.KnownColor.Info)
                Case Else
                    ' FromOle reads the low byte as red, so &HFF gives pure red. A Long outside
                    ' Integer range makes CInt throw, and the empty Catch then leaves the result
                    ' White.
                    retColor = System.Drawing.ColorTranslator.FromOle(CInt(c))
            End Select
        Catch
        End Try

        Return retColor
    End Function

    ''' <summary>
    ''' Turns inch text such as 1.5" into twips. The trailing inch mark is removed and an empty box
    ''' reads as 0. Val reads only the leading number, so text like "abc" gives 0. At 96 DPI, 1.5 ×
    ''' 1440 gives 2160 twips.
    ''' </summary>
    Private Function InchToTwipX(ByVal sInch As String) As Single
        If sInch = "" Then sInch = "0"
        If VB.Right(sInch, 1) = VB.ControlChars.Quote Then
            sInch = VB.Left(sInch, Len(sInch) - 1)
        End If
        Return Val(sInch) * TwipsPerInchX
    End Function
    Private Function InchToTwipY(ByVal sInch As String) As Single
        If sInch = "" Then sInch = "0"
        If VB.Right(sInch, 1) = VB.ControlChars.Quote Then
            sInch = VB.Left(sInch, Len(sInch) - 1)
        End If
        Return Val(sInch) * TwipsPerInchX
    End Function

    Private ReadOnly Property PixelsPerInchX() As Single
        Get
            Static sngPixelsPerInchX As Single = 0
            ' CreateGraphics is called only on the first read, and later reads return the cached
            ' DPI.
            If sngPixelsPerInchX = 0 Then sngPixelsPerInchX = CreateGraphics.DpiX
            Return sngPixelsPerInchX
        End Get
    End Property

    Private ReadOnly Property PixelsPerInchY() As Single
        Get
            Static sngPixelsPerInchY As Single = 0
            If sngPixelsPerInchY = 0 Then sngPixelsPerInchY = CreateGraphics.DpiY
            Return sngPixelsPerInchY
        End Get
    End Property

    Private ReadOnly Property TwipsPerInchX() As Single
        Get
            ' Fifteen twips per pixel, so a 96 DPI screen gives 1440 twips per inch.
            Return 15 * PixelsPerInchX
        End Get
    End Property

    Private ReadOnly Property TwipsPerInchY() As Single
        Get
            Return 15 * PixelsPerInchY
        End Get
    End Property

    Private Function TwipToInchX(ByVal sglTwipCount As Single) As String
        ' Returns text with two decimals and an inch mark. At 96 DPI, 2160 twips gives 1.50".
        Return FormatNumber((sglTwipCount / TwipsPerInchX), 2) & VB.ControlChars.Quote
    End Function

    Private Function TwipToInchY(ByVal sglTwipCount As Single) As String
        Return FormatNumber((sglTwipCount / TwipsPerInchY), 2) & VB.ControlChars.Quote
    End Function

    ''' <summary>
    ''' Turns a pixel height from PageHeaderFooterHeight into inch text for the header and footer
    ''' height boxes.
    ''' </summary>
    Private Function PixelToInchY(ByVal pix As Integer) As String
        Return FormatNumber((pix / PixelsPerInchX), 2) & VB.ControlChars.Quote
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        ' Catches F1 before the form's normal key handling, uses the focused control's keyword or
        ' else the form's tab keyword, and returns True so the key goes no further.
        If keyData = System.Windows.Forms.Keys.F1 Then
            Dim HelpStr As String
            HelpStr = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If HelpStr Is Nothing OrElse HelpStr.Trim.Length = 0 Then
                HelpStr = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(HelpStr)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
