' Event handlers and helpers for the gauge wizard form connect each page's controls to
' ConfigurationValues and to the controller. Most handlers follow one pattern: when a control
' changes, they write its data binding back to the configuration, then tell the controller and/or
' call UpdateSampleGauge so the preview shows the change. The same form serves as a step-by-step
' wizard or as a properties dialog, and SetupWizardStyle or SetupPropertiesStyle chooses the
' layout. Shared state includes the SelectedTextBox that UpdateSelection writes into, the
' _findColor value used by the FindColor predicate, and the sample gauge returned by
' GetCurrentGauge.
#Region " Imports "

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.InteropFormTools

Imports System.IO
Imports System.Collections.Generic

Imports ChartFX.WinForms
Imports ChartFX.WinForms.Gauge

Imports SEQUEL.Common

#End Region

Partial Friend Class WizardView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the preview control that matches ConfigurationValues.GaugeType. The Custom type, and
    ''' any value not listed, falls through to Nothing, so callers get no gauge for custom styles.
    ''' </summary>
    Friend Function GetCurrentGauge() As BaseGauge
        Select Case ConfigurationValues.GaugeType
            Case ViewPointGauge.GaugeType.Digital : Return DigitalGauge
            Case ViewPointGauge.GaugeType.Horizontal : Return HorizontalGauge
            Case ViewPointGauge.GaugeType.Radial : Return RadialGauge
            Case ViewPointGauge.GaugeType.Vertical : Return VerticalGauge

        End Select

        Return Nothing
    End Function


#Region " Types "

    ''' <summary>
    ''' Shared handler for all five style list views. Each list view's images come in pairs per
    ''' item: the even index is the unselected picture and the odd index is the selected one. For
    ''' example, the item at index 3 shows image 6 normally and image 7 when selected.
    ''' </summary>
    Private Sub typeChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles lvwRadial.SelectedIndexChanged _
            , lvwHorizontal.SelectedIndexChanged _
            , lvwVertical.SelectedIndexChanged _
            , lvwDigital.SelectedIndexChanged _
            , lvwCustom.SelectedIndexChanged

        Dim currentListView As ListView

        Dim isVisible As Boolean = True

        ' Each test compares True with the Visible flag, so the first visible list view wins in
        ' the order radial, horizontal, vertical, digital. When none of those is visible, the
        ' custom list is used.
        If (isVisible = lvwRadial.Visible) Then
            currentListView = lvwRadial
        ElseIf (isVisible = lvwHorizontal.Visible) Then
            currentListView = lvwHorizontal
        ElseIf (isVisible = lvwVertical.Visible) Then
            currentListView = lvwVertical
        ElseIf (isVisible = lvwDigital.Visible) Then
            currentListView = lvwDigital
        Else
            currentListView = lvwCustom
        End If


        For Each item As ListViewItem In currentListView.Items
            If (item.Selected) Then
                item.ImageIndex = (item.Index * 2) + 1

                ' The item's Tag holds the style key, so the style becomes whichever item was
                ' selected last in the loop.
                ConfigurationValues.GaugeStyle = item.Tag.ToString()

                If (ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Custom) Then
                    RefreshCustomImages()
                End If
            Else
                item.ImageIndex = (item.Index * 2)
            End If
        Next

        ' SelectedIndexChanged also fires when a selection is cleared. Skipping the refresh when
        ' nothing is selected keeps the preview on the last chosen style.
        If (currentListView.SelectedItems.Count > 0) Then
            UpdateSampleGauge()
        End If

    End Sub

    ''' <summary>
    ''' The option checked picks the gauge type; the one unchecked with it changes nothing.
    ''' </summary>
    Private Sub optRadial_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRadial.CheckedChanged
        If optRadial.Checked Then _controller.GaugeStyleChanged(ViewPointGauge.GaugeType.Radial)
    End Sub

    Private Sub optHorizontal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optHorizontal.CheckedChanged
        If optHorizontal.Checked Then _controller.GaugeStyleChanged(ViewPointGauge.GaugeType.Horizontal)
    End Sub

    Private Sub optVertical_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optVertical.CheckedChanged
        If optVertical.Checked Then _controller.GaugeStyleChanged(ViewPointGauge.GaugeType.Vertical)
    End Sub

    Private Sub optDigital_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optDigital.CheckedChanged
        If optDigital.Checked Then _controller.GaugeStyleChanged(ViewPointGauge.GaugeType.Digital)
    End Sub

    Private Sub optCustom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCustom.CheckedChanged
        If optCustom.Checked Then _controller.GaugeStyleChanged(ViewPointGauge.GaugeType.Custom)
    End Sub

#End Region

#Region " Styles "

    ''' <summary>
    ''' Wizard layout: shows the banner and gives every page the wizard look. Tab positions and the
    ''' buttons stay as designed.
    ''' </summary>
    Public Sub SetupWizardStyle()

        Banner.Visible = True

        setupWizardGauges()

        For Each page As TabPage In Tab.TabPages
            SetupTabPageStyle(page)
        Next

    End Sub

    ''' <summary>
    ''' Properties layout: hides the banner, moves the tab control up, and shrinks the form by the
    ''' same amount.
    ''' </summary>
    Public Sub SetupPropertiesStyle()

        Banner.Visible = False

        Dim diff As Integer

        ' diff is the height the banner took up above the tabs. For example, Tab.Top = 60 gives
        ' diff = 59. The tab then moves to 1, the form and its minimum height lose 59, and the tab
        ' grows by 59 so its bottom edge stays where it was.
        diff = Tab.Top - 1

        Tab.Top = 1
        Tab.Left = 1
        Tab.Width = Me.Width - 8

        ' The minimum size is lowered before the height, so the new, smaller height is not clamped
        ' by the old minimum.
        MinimumSize = New Size(MinimumSize.Width, MinimumSize.Height - diff)
        Me.Height = Me.Height - diff
        Tab.Height = Tab.Height + diff

        ' With Previous and Next hidden, Cancel takes Finish's place and Finish (now labelled OK)
        ' takes Next's, so the buttons close up to the right.
        Cancel.Location = FinishButton.Location
        Cancel.Anchor = FinishButton.Anchor
        FinishButton.Location = NextButton.Location

        FinishButton.Text = My.Resources.LabelOkay

        PreviousButton.Visible = False
        NextButton.Visible = False
        ' The advanced page is removed before the style loop below, so only the remaining pages
        ' are restyled.
        Tab.TabPages.RemoveByKey(TabAdvanced.Name)

        setupWizardGauges()

        Me.BackColor = System.Drawing.SystemColors.Control

        For Each page As TabPage In Tab.TabPages
            SetupTabPageStyle(page)
        Next

    End Sub

    ''' <summary>
    ''' Chooses each page's look from the controller's WizardStyle. Properties pages use the system
    ''' control color without a border, and wizard pages use a flat grey background with a single
    ''' border.
    ''' </summary>
    Private Sub SetupTabPageStyle(ByVal page As TabPage)

        If (_controller.WizardStyle = WizardType.Properties) Then
            page.BackColor = Drawing.SystemColors.Control
            page.UseVisualStyleBackColor = True
            page.BorderStyle = BorderStyle.None
        Else

            page.UseVisualStyleBackColor = False
            page.BackColor = Drawing.Color.Gainsboro
            page.BorderStyle = BorderStyle.FixedSingle

        End If

    End Sub

    ''' <summary>
    ''' Matches the selected page by name and tells the controller which page became active. Pages
    ''' not listed here raise no controller call.
    ''' </summary>
    Private Sub Tab_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles Tab.Selected
        Select Case e.TabPage.Name
            Case tabColors.Name
                _controller.OnColorsSelected()
            Case tabCustom.Name
                _controller.OnCustomSelected()
            Case tabDigital.Name
                _controller.OnDigitalSelected()
            Case tabLabels.Name
                _controller.OnLabelsSelected()
            Case tabRanges.Name
                _controller.OnRangesSelected()
            Case tabType.Name
                _controller.OnTypeSelected()
            Case tabValues.Name
                _controller.OnValuesSelected()
            Case TabFormat.Name
                _controller.OnFormatSelected()
        End Select
    End Sub

#End Region

#Region " Values "

    ''' <summary>
    ''' Tracks the one value text box that UpdateSelection writes into. Setting it turns
    ''' HideSelection off on the new box and back on for the old one, so the chosen box keeps
    ''' showing its selected text after focus moves elsewhere. Assigning the box that is already
    ''' current does nothing.
    ''' </summary>
    Protected Property SelectedTextBox() As System.Windows.Forms.TextBox
        Get
            Return _selectedTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            If (Not value Is _selectedTextBox) Then

                If Not _selectedTextBox Is Nothing Then
                    _selectedTextBox.HideSelection = True
                End If

                If Not value Is Nothing Then
                    value.HideSelection = False
                End If

                _selectedTextBox = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selecting all text on focus means a later UpdateSelection or a typed value replaces the
    ''' whole entry.
    ''' </summary>
    Private Sub MaxValueText_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MaxValueText.GotFocus
        MaxValueText.SelectAll()
        SelectedTextBox = MaxValueText
    End Sub

    Private Sub MaxValueText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles MaxValueText.TextChanged
        ' The binding is written before the controller is told, so MaxValueChanged reads the new
        ' text from the configuration. With no binding, the controller is not notified.
        If (Not MaxValueText.DataBindings("Text") Is Nothing) Then
            MaxValueText.DataBindings("Text").WriteValue()
            _controller.MaxValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' The type combo may be bound through SelectedItem, SelectedValue or both, so whichever
    ''' bindings exist are written. Unlike the text handler, the controller is notified even when
    ''' neither binding exists.
    ''' </summary>
    Private Sub MaxValueType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MaxValueType.SelectedValueChanged
        If (Not MaxValueType.DataBindings("SelectedItem") Is Nothing) Then
            MaxValueType.DataBindings("SelectedItem").WriteValue()
        End If

        If (Not MaxValueType.DataBindings("SelectedValue") Is Nothing) Then
            MaxValueType.DataBindings("SelectedValue").WriteValue()
        End If
        _controller.MaxValueChanged()
    End Sub

    ''' <summary>
    ''' Called by the controller after it checks the value. The warning marker is shown only when
    ''' the value is invalid.
    ''' </summary>
    Public Sub ShowValidMaxValue(ByVal isValid As Boolean)
        MaxValueInvalid.Visible = Not isValid
    End Sub

    Private Sub MinValueText_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MinValueText.GotFocus
        MinValueText.SelectAll()
        SelectedTextBox = MinValueText
    End Sub

    ''' <summary>
    ''' Same write-then-notify order as the max value text box, for the min value.
    ''' </summary>
    Private Sub MinValueText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles MinValueText.TextChanged
        If (Not MinValueText.DataBindings("Text") Is Nothing) Then
            MinValueText.DataBindings("Text").WriteValue()
            _controller.MinValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' Writes whichever of the two min type bindings exist, then always notifies the controller.
    ''' </summary>
    Private Sub MinValueType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MinValueType.SelectedValueChanged
        If (Not MinValueType.DataBindings("SelectedItem") Is Nothing) Then
            MinValueType.DataBindings("SelectedItem").WriteValue()
        End If
        If (Not MinValueType.DataBindings("SelectedValue") Is Nothing) Then
            MinValueType.DataBindings("SelectedValue").WriteValue()
        End If
        _controller.MinValueChanged()
    End Sub


    Public Sub ShowValidMinValue(ByVal isValid As Boolean)
        MinValueInvalid.Visible = Not isValid
    End Sub

    ''' <summary>
    ''' Makes the main value box the target of UpdateSelection and selects its text.
    ''' </summary>
    Private Sub MainValueText_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MainValueText.GotFocus
        MainValueText.SelectAll()
        SelectedTextBox = MainValueText
    End Sub

    ''' <summary>
    ''' Same write-then-notify order, for the main value.
    ''' </summary>
    Private Sub MainValueText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles MainValueText.TextChanged
        If (Not MainValueText.DataBindings("Text") Is Nothing) Then
            MainValueText.DataBindings("Text").WriteValue()
            _controller.MainValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' Writes whichever of the two main type bindings exist, then always notifies the controller.
    ''' </summary>
    Private Sub MainValueType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MainValueType.SelectedValueChanged

        If (Not MainValueType.DataBindings("SelectedItem") Is Nothing) Then
            MainValueType.DataBindings("SelectedItem").WriteValue()
        End If
        If (Not MainValueType.DataBindings("SelectedValue") Is Nothing) Then
            MainValueType.DataBindings("SelectedValue").WriteValue()
        End If
        _controller.MainValueChanged()
    End Sub

    Public Sub ShowValidMainValue(ByVal isValid As Boolean)
        MainValueInvalid.Visible = Not isValid
    End Sub

    ''' <summary>
    ''' When any of the three type combos gets focus, no text box is the target any more, so
    ''' UpdateSelection stops overwriting a value box the user has left.
    ''' </summary>
    Private Sub cboVal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MainValueType.GotFocus, MaxValueType.GotFocus, MinValueType.GotFocus
        SelectedTextBox = Nothing
    End Sub


#End Region

    ''' <summary>
    ''' Puts an externally chosen value into the text box that last had focus. It does this only on
    ''' the Values step and only while a box is tracked. The assignment raises that box's
    ''' TextChanged handler, which writes the binding and notifies the controller.
    ''' </summary>
    Public Sub UpdateSelection(ByVal newVal As String)
        If (_controller.CurrentStep = WizardViewController.WizardSteps.Values AndAlso Not SelectedTextBox Is Nothing) Then
            SelectedTextBox.Text = newVal
        End If
    End Sub


    ''' <summary>
    ''' Supplies a starting aggregate only when the configuration has none, so a type already chosen
    ''' is kept.
    ''' </summary>
    Public Sub EnableMainValueType()
        MainValueType.Enabled = True
        If (ConfigurationValues.MainValueType = "") Then
            MainValueType.SelectedItem = "Sum"
        End If

    End Sub

    ''' <summary>
    ''' SelectedIndex = -1 clears the combo. If this changes the selection, it raises
    ''' SelectedValueChanged, and the handler above writes the cleared value back through the
    ''' bindings.
    ''' </summary>
    Public Sub DisableMainValueType()
        MainValueType.Enabled = False
        MainValueType.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Defaults the max type to "Max" only when the configuration holds an empty string.
    ''' </summary>
    Public Sub EnableMaxValueType()
        MaxValueType.Enabled = True
        If (ConfigurationValues.MaxValueType = "") Then
            MaxValueType.SelectedItem = "Max"
        End If
    End Sub
    Public Sub DisableMaxValueType()
        MaxValueType.Enabled = False
        MaxValueType.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Defaults the min type to "Min" only when the configuration holds an empty string.
    ''' </summary>
    Public Sub EnableMinValueType()
        MinValueType.Enabled = True

        If (ConfigurationValues.MinValueType = "") Then
            MinValueType.SelectedItem = "Min"
        End If
    End Sub
    Public Sub DisableMinValueType()
        MinValueType.Enabled = False
        MinValueType.SelectedIndex = -1
    End Sub

#Region " Format "

    ''' <summary>
    ''' The checkbox state is saved and the preview redrawn before the sample label is rebuilt, so
    ''' the label setup reads the new ShowMainValue setting.
    ''' </summary>
    Private Sub ShowMainValue_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowMainValue.CheckedChanged

        If (Not ShowMainValue.DataBindings("Checked") Is Nothing) Then
            ShowMainValue.DataBindings("Checked").WriteValue()
            UpdateSampleGauge()

            'update main value label
            SetupShowMainValue()

        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the sample main value label over the preview gauge. When shown, its position,
    ''' color and text are loaded from the configuration.
    ''' </summary>
    Private Sub SetupShowMainValue()
        If (ShowMainValue.Checked) Then

            ' Vertical gauges and the other gauge types place the label at different heights. A
            ' label still at (0.5, 0.75) on a vertical gauge moves to (0.5, 0.9). On any other
            ' gauge, a label at (0.5, 0.9) moves to (0.5, 0.75). Any other position is left alone.
            If (GetCurrentGauge() Is VerticalGauge) Then
                If (ConfigurationValues.ShowMainValuePosition.X = 0.5 And ConfigurationValues.ShowMainValuePosition.Y = 0.75) Then
                    ConfigurationValues.ShowMainValuePosition = New System.Drawing.PointF(0.5, 0.9)
                End If
            Else
                If (ConfigurationValues.ShowMainValuePosition.X = 0.5 And ConfigurationValues.ShowMainValuePosition.Y = 0.9F) Then
                    ConfigurationValues.ShowMainValuePosition = New System.Drawing.PointF(0.5, 0.75)
                End If
            End If

            LabelsFormatValue.Enabled = True

            SetupShowMainValuePosition()

            SetupShowMainValueColor()

            SetupShowMainValueFormat()

            ' Parents the label to the preview gauge so it draws on top of it. For the custom
            ' type, GetCurrentGauge returns Nothing, which detaches the label from any parent.
            MainValueSampleLabel.Parent = GetCurrentGauge()

            MainValueSampleLabel.Visible = True

        Else

            LabelsFormatValue.Enabled = False

            MainValueSampleLabel.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Builds the sample text by formatting MainValueActual with the configuration's format string.
    ''' MainValueFormatter.GetObject() serves as the format provider.
    ''' </summary>
    Private Sub SetupShowMainValueFormat()
        If (Not ConfigurationValues Is Nothing) Then
            Dim info As WizardConfiguration = ConfigurationValues
            MainValueSampleLabel.Text = String.Format(MainValueFormatter.GetObject(), info.GetMainValueFormatString(), info.MainValueActual)
        End If
    End Sub

    ''' <summary>
    ''' Writes the label's relative position back to the configuration whenever the position changes
    ''' on the preview.
    ''' </summary>
    Private Sub MainValueLabel_RelativePositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MainValueSampleLabel.RelativePositionChanged
        If (Not MainValueSampleLabel.DataBindings("RelativePosition") Is Nothing) Then
            MainValueSampleLabel.DataBindings("RelativePosition").WriteValue()
        End If
    End Sub

    ''' <summary>
    ''' After any format setting is saved, the sample text is rebuilt and the preview redrawn. The
    ''' same three steps follow in the decimals and custom mask handlers below.
    ''' </summary>
    Private Sub LabelsFormatValue_MainValueFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LabelsFormatValue.MainValueFormatChanged
        If (Not LabelsFormatValue.DataBindings("MainFormatValue") Is Nothing) Then
            LabelsFormatValue.DataBindings("MainFormatValue").WriteValue()
            SetupShowMainValueFormat()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the decimal count, then rebuilds the sample text and redraws the preview.
    ''' </summary>
    Private Sub LabelsFormatValue_DecimalFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LabelsFormatValue.DecimalsChanged
        If (Not LabelsFormatValue.DataBindings("Decimals") Is Nothing) Then
            LabelsFormatValue.DataBindings("Decimals").WriteValue()
            SetupShowMainValueFormat()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the custom mask, then rebuilds the sample text and redraws the preview.
    ''' </summary>
    Private Sub LabelsFormatValue_CustomMaskFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LabelsFormatValue.CustomMaskChanged
        If (Not LabelsFormatValue.DataBindings("CustomMask") Is Nothing) Then
            LabelsFormatValue.DataBindings("CustomMask").WriteValue()
            SetupShowMainValueFormat()
            UpdateSampleGauge()
        End If
    End Sub

#End Region


#Region " Ranges "

    ''' <summary>
    ''' The preview is redrawn before the controller hears of the change, so the controller acts on
    ''' a saved value.
    ''' </summary>
    Private Sub ShowGaugeReferenceBar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowGaugeReferenceBar.CheckedChanged
        If (Not ShowGaugeReferenceBar.DataBindings("Checked") Is Nothing) Then
            ShowGaugeReferenceBar.DataBindings("Checked").WriteValue()
            UpdateSampleGauge()
            _controller.OnShowGaugeReferenceBarChanged()
        End If
    End Sub


#End Region

#Region " Labels "

    ''' <summary>
    ''' Saves whether labels are shown and redraws the preview.
    ''' </summary>
    Private Sub ShowLabels_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowLabels.CheckedChanged
        If (Not ShowLabels.DataBindings("Checked") Is Nothing) Then
            ShowLabels.DataBindings("Checked").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' LabelStepChanged reports whether the saved step is acceptable. The error marker mirrors that
    ''' result on every keystroke.
    ''' </summary>
    Private Sub LabelStep_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LabelStep.TextChanged
        If (Not LabelStep.DataBindings("Text") Is Nothing) Then
            LabelStep.DataBindings("Text").WriteValue()

            If (Not _controller.LabelStepChanged()) Then
                LabelStepError.Visible = True
            Else
                LabelStepError.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Repeats the TextChanged check when focus leaves the box, so the marker also reflects the
    ''' final value. Validation is never cancelled here.
    ''' </summary>
    Private Sub LabelStep_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LabelStep.Validating
        If (Not LabelStep.DataBindings("Text") Is Nothing) Then
            LabelStep.DataBindings("Text").WriteValue()

            If (Not _controller.LabelStepChanged()) Then
                LabelStepError.Visible = True
            Else
                LabelStepError.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hands the current preview gauge to the controller's custom label editor. For the custom
    ''' type, that gauge is Nothing.
    ''' </summary>
    Private Sub EditLabels_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditLabels.Click
        _controller.ShowEditCustomLabels(GetCurrentGauge())
    End Sub

    Public Sub ShowCustomLabels()
        SetCustomLabelVisibility(True)
    End Sub

    Public Sub HideCustomLabels()
        SetCustomLabelVisibility(False)
    End Sub

    ''' <summary>
    ''' Enables or disables the label controls together. Horizontal gauges always keep EditLabels
    ''' disabled, whatever isVisible is.
    ''' </summary>
    Private Sub SetCustomLabelVisibility(ByVal isVisible As Boolean)

        ShowLabels.Enabled = isVisible

        LabelStep.Enabled = isVisible
        If (ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Horizontal) Then
            EditLabels.Enabled = False
        Else
            EditLabels.Enabled = isVisible
        End If
    End Sub

#End Region

#Region " ValueColor "

    ''' <summary>
    ''' Only clicks on a real data cell in the PickColor column open the color dialog. Header clicks
    ''' report -1 for the row or column and are ignored.
    ''' </summary>
    Private Sub RangesGrid_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RangesGrid.CellClick
        If (e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso RangesGrid.Columns(e.ColumnIndex) Is PickColor) Then

            Dim dlg As New ColorDialog()
            dlg.AllowFullOpen = True
            dlg.AnyColor = True
            dlg.SolidColorOnly = False
            dlg.ShowHelp = True

            ' The dialog opens on the row's current color when the color cell already holds a
            ' Color.
            Dim cell As DataGridViewComboBoxCell = TryCast(RangesGrid.Rows(e.RowIndex).Cells("ColorDataGridViewTextBoxColumn"), DataGridViewComboBoxCell)

            If (TypeOf (cell.Value) Is Drawing.Color) Then
                dlg.Color = DirectCast(cell.Value, Drawing.Color)
            End If

            If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                ' FindColor reads _findColor, so it must be set before the Find call below.
                _findColor = dlg.Color

                'find out if the color is already in the list...if it is not then add it
                Dim existingColor As SEQUEL.Common.Controls.ColorWrapper = ColorList.GetObject().Find(AddressOf FindColor)

                If (existingColor Is Nothing) Then
                    'add the custom color
                    ColorList.GetObject.Add(New SEQUEL.Common.Controls.ColorWrapper(dlg.Color, dlg.Color.Name))
                End If

                cell.Value = dlg.Color

                'don't write the value - it validates with the SelectedItem not the string...
            End If

        End If

    End Sub

    ''' <summary>
    ''' Rechecks the row's low and high cells whenever any cell is validated, so error icons stay
    ''' current. The result is not used here, so the edit is never blocked.
    ''' </summary>
    Private Sub RangesGrid_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles RangesGrid.CellValidating
        With RangesGrid.Rows(e.RowIndex)
            Dim lowCell As DataGridViewCell = .Cells(LowValueDataGridViewTextBoxColumn.Index)
            Dim highCell As DataGridViewCell = .Cells(HighValueDataGridViewTextBoxColumn.Index)

            ValidateRangesGrid(lowCell, highCell)
        End With
    End Sub

    ''' <summary>
    ''' At row level a failed check cancels the event, which keeps the user on the row until low and
    ''' high are valid.
    ''' </summary>
    Private Sub RangesGrid_RowValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles RangesGrid.RowValidating
        With RangesGrid.Rows(e.RowIndex)
            Dim lowCell As DataGridViewCell = .Cells(LowValueDataGridViewTextBoxColumn.Index)
            Dim highCell As DataGridViewCell = .Cells(HighValueDataGridViewTextBoxColumn.Index)

            If Not ValidateRangesGrid(lowCell, highCell) Then
                e.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks one range row and sets error text on the failing cells. Returns False on any failure.
    ''' </summary>
    Private Shared Function ValidateRangesGrid(ByVal lowCell As System.Windows.Forms.DataGridViewCell, ByVal highCell As System.Windows.Forms.DataGridViewCell) As Boolean
        Dim isValid As Boolean = True

        ' Old errors are cleared first, so a corrected row loses its icons.
        lowCell.ErrorText = String.Empty
        highCell.ErrorText = String.Empty

        Dim low As Double, high As Double

        ' Each empty cell becomes an empty string and fails to parse. The low cell is checked
        ' first, so with both cells bad only the min error is shown. Example: low 10 and high 5
        ' fail with both messages, while low 5 and high 5 pass.
        If Double.TryParse(Convert.ToString(lowCell.Value), low) Then
            If Double.TryParse(Convert.ToString(highCell.Value), high) Then
                If (low > high) Then
                    lowCell.ErrorText = "Min value is greater than max value."
                    highCell.ErrorText = "Max value is less than min value."
                    isValid = False
                End If
            Else
                highCell.ErrorText = "The max value is invalid."
                isValid = False
            End If
        Else
            lowCell.ErrorText = "The min value is invalid."
            isValid = False
        End If


        Return isValid

    End Function

    ''' <summary>
    ''' Predicate for List.Find that matches a wrapper whose Color equals _findColor.
    ''' </summary>
    Private Function FindColor(ByVal s As SEQUEL.Common.Controls.ColorWrapper) As Boolean
        If s.Color = _findColor Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The preview is redrawn even when no binding exists, unlike most checkbox handlers here.
    ''' </summary>
    Private Sub NeedleColor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NeedleColor.CheckedChanged
        If (Not NeedleColor.DataBindings("Checked") Is Nothing) Then
            NeedleColor.DataBindings("Checked").WriteValue()
        End If
        UpdateSampleGauge()
    End Sub

    ''' <summary>
    ''' Redraws the preview on any committed cell change, including the color set by the dialog
    ''' above.
    ''' </summary>
    Private Sub RangesGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RangesGrid.CellValueChanged
        UpdateSampleGauge()
    End Sub


    ''' <summary>
    ''' Shows one OK/Cancel error box per bad column: low value, high value or color. Errors in
    ''' other columns show nothing.
    ''' </summary>
    Private Sub RangesGrid_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles RangesGrid.DataError
        Select Case e.ColumnIndex
            Case LowValueDataGridViewTextBoxColumn.Index
                If RtlAwareMessageBox.Show(Me _
                  , My.Resources.ExceptionLowValue _
                  , My.Resources.TitleRangeError _
                  , MessageBoxButtons.OKCancel _
                  , MessageBoxIcon.Error _
                  , MessageBoxDefaultButton.Button1 _
                  , 0 _
                  ) = Windows.Forms.DialogResult.Cancel Then

                    ' Choosing Cancel sets e.Cancel to False. Choosing OK leaves e.Cancel as the
                    ' grid passed it in.
                    e.Cancel = False

                End If

            Case HighValueDataGridViewTextBoxColumn.Index
                If RtlAwareMessageBox.Show(Me _
                  , My.Resources.ExceptionHighValue _
                  , My.Resources.TitleRangeError _
                  , MessageBoxButtons.OKCancel _
                  , MessageBoxIcon.Error _
                  , MessageBoxDefaultButton.Button1 _
                  , 0 _
                  ) = Windows.Forms.DialogResult.Cancel Then

                    e.Cancel = False

                End If

            Case ColorDataGridViewTextBoxColumn.Index
                If RtlAwareMessageBox.Show(Me _
                  , My.Resources.ExceptionSelectColor _
                  , My.Resources.TitleRangeError _
                  , MessageBoxButtons.OKCancel _
                  , MessageBoxIcon.Error _
                  , MessageBoxDefaultButton.Button1 _
                  , 0 _
                  ) = Windows.Forms.DialogResult.Cancel Then

                    e.Cancel = False

                End If
        End Select
    End Sub

    ''' <summary>
    ''' The grid reuses one editing combo across cells. Removing the handler before adding it means
    ''' the combo keeps exactly one subscription, however often editing starts.
    ''' </summary>
    Private Sub RangesGrid_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles RangesGrid.EditingControlShowing
        Dim box As ComboBox = TryCast(e.Control, ComboBox)
        If (Not box Is Nothing) Then
            RemoveHandler box.SelectedIndexChanged, AddressOf RangesGrid_SelectedIndexChanged
            AddHandler box.SelectedIndexChanged, AddressOf RangesGrid_SelectedIndexChanged
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen color to the row's bound RangeColor as soon as the combo selection
    ''' changes, before the cell commits, so the preview updates immediately.
    ''' </summary>
    Private Sub RangesGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectColorComboBox As ComboBox = TryCast(sender, ComboBox)
        If selectColorComboBox IsNot Nothing AndAlso RangesGrid.CurrentRow IsNot Nothing Then
            Try
                ' Rows bound to something other than a RangeColor, and combo items that are not
                ' ColorWrapper objects, are skipped.
                Dim range As RangeColor = TryCast(RangesGrid.CurrentRow.DataBoundItem, RangeColor)

                If range IsNot Nothing Then
                    Dim colorWrapper As SEQUEL.Common.Controls.ColorWrapper = TryCast(selectColorComboBox.SelectedItem, SEQUEL.Common.Controls.ColorWrapper)
                    If colorWrapper IsNot Nothing Then
                        range.Color = colorWrapper.Color
                        UpdateSampleGauge()
                    End If
                End If
            Catch ex As IndexOutOfRangeException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the needle color checkbox.
    ''' </summary>
    Public Sub ShowNeedleColor()
        NeedleColor.Visible = True
    End Sub

    Public Sub HideNeedleColor()
        NeedleColor.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' After the scheme is saved and the preview redrawn, the label color is reloaded so it follows
    ''' the new scheme.
    ''' </summary>
    Private Sub ColorScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorScheme.SelectedIndexChanged
        If (Not ColorScheme.DataBindings("SelectedItem") Is Nothing) Then
            ColorScheme.DataBindings("SelectedItem").WriteValue()
            UpdateSampleGauge()

            'update main value label color
            SetupShowMainValueColor()
        End If
    End Sub

    ''' <summary>
    ''' ReadValue copies the configuration's stored position into the label, the opposite direction
    ''' from WriteValue.
    ''' </summary>
    Private Sub SetupShowMainValuePosition()
        If (Not MainValueSampleLabel.DataBindings("RelativePosition") Is Nothing) Then
            MainValueSampleLabel.DataBindings("RelativePosition").ReadValue()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the label's ForeColor from its binding.
    ''' </summary>
    Private Sub SetupShowMainValueColor()
        'color changed
        If (Not MainValueSampleLabel.DataBindings("ForeColor") Is Nothing) Then
            MainValueSampleLabel.DataBindings("ForeColor").ReadValue()
        End If
    End Sub

#Region " Custom Needle "

    ''' <summary>
    ''' Saves the border choice and redraws the preview.
    ''' </summary>
    Private Sub CustomBorder_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CustomBorder.SelectedIndexChanged

        If (Not CustomBorder.DataBindings("SelectedItem") Is Nothing) Then
            CustomBorder.DataBindings("SelectedItem").WriteValue()
            UpdateSampleGauge()
        End If

    End Sub

    ''' <summary>
    ''' Saves the indicator color and redraws the preview.
    ''' </summary>
    Private Sub CustomIndicatorColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CustomIndicatorColor.SelectedIndexChanged

        If (Not CustomIndicatorColor.DataBindings("SelectedItem") Is Nothing) Then
            CustomIndicatorColor.DataBindings("SelectedItem").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the cap color and redraws the preview.
    ''' </summary>
    Private Sub CustomCapColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CustomCapColor.SelectedIndexChanged

        If (Not CustomCapColor.DataBindings("SelectedItem") Is Nothing) Then
            CustomCapColor.DataBindings("SelectedItem").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' The file string is passed to the controller's browse call. On OK, it is stored directly in
    ''' the configuration, and the control is then refreshed with ReadValue because the new value
    ''' came from the data source rather than the control.
    ''' </summary>
    Private Sub ColorsInsideColorSelection_BrowseInsideImageSelected(ByVal sender As Object, ByVal e As EventArgs) Handles ColorsInsideColorSelection.BrowseInsideImageSelected
        Dim file As String = ""

        If (_controller.BrowseImagesSelected(file) = Windows.Forms.DialogResult.OK) Then

            ConfigurationValues.CustomInsideFile = file
            If (Not ColorsInsideColorSelection.DataBindings("ImageFile") Is Nothing) Then
                ColorsInsideColorSelection.DataBindings("ImageFile").ReadValue()
                UpdateSampleGauge()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The controller is told after the inside color is saved and before the preview redraws.
    ''' </summary>
    Private Sub ColorsInsideColorSelection_InsideColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorsInsideColorSelection.InsideColorChanged
        If (Not ColorsInsideColorSelection.DataBindings("InsideColor") Is Nothing) Then
            ColorsInsideColorSelection.DataBindings("InsideColor").WriteValue()
            _controller.ColorsCustomInsideChanged()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Passes the request on to the inside color selection control.
    ''' </summary>
    Public Sub ShowCustomInsideFile()
        ColorsInsideColorSelection.ShowCustomInsideFile()
    End Sub

    Public Sub HideCustominsideFile()
        ColorsInsideColorSelection.HideCustomInsideFile()
    End Sub

    ''' <summary>
    ''' Saves a file path typed into the control and redraws the preview.
    ''' </summary>
    Private Sub ColorsInsideColorSelection_InsideFileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorsInsideColorSelection.InsideFileChanged
        If (Not ColorsInsideColorSelection.DataBindings("ImageFile") Is Nothing) Then
            ColorsInsideColorSelection.DataBindings("ImageFile").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the stretch setting for the inside image and redraws the preview.
    ''' </summary>
    Private Sub ColorsInsideColorSelection_StrechFileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorsInsideColorSelection.StrechFileChanged
        If (Not ColorsInsideColorSelection.DataBindings("StretchFile") Is Nothing) Then
            ColorsInsideColorSelection.DataBindings("StretchFile").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' The cap color combo and its label are always shown and hidden together.
    ''' </summary>
    Public Sub ShowCapColor()

        CustomCapColor.Visible = True
        CustomCapColorLabel.Visible = True

    End Sub

    Public Sub HideCapColor()
        CustomCapColor.Visible = False
        CustomCapColorLabel.Visible = False
    End Sub

#End Region

#Region " Digital "

    ''' <summary>
    ''' Writes the segment count from the text box on each change, then redraws.
    ''' </summary>
    Private Sub NumberOfSegments_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumberOfSegments.TextChanged
        If (Not NumberOfSegments.DataBindings("Text") Is Nothing) Then
            NumberOfSegments.DataBindings("Text").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Labels page format handlers, the digital ones redraw the preview even when no
    ''' binding exists and do not touch the sample label.
    ''' </summary>
    Private Sub DigitalFormatValue_MainValueFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalFormatValue.MainValueFormatChanged
        If (Not DigitalFormatValue.DataBindings("MainFormatValue") Is Nothing) Then
            DigitalFormatValue.DataBindings("MainFormatValue").WriteValue()
        End If
        UpdateSampleGauge()
    End Sub

    ''' <summary>
    ''' Saves the digital decimal count when bound, then always redraws.
    ''' </summary>
    Private Sub DigitalFormatValue_DecimalFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalFormatValue.DecimalsChanged
        If (Not DigitalFormatValue.DataBindings("Decimals") Is Nothing) Then
            DigitalFormatValue.DataBindings("Decimals").WriteValue()
        End If
        UpdateSampleGauge()
    End Sub

    ''' <summary>
    ''' Saves the digital custom mask when bound, then always redraws.
    ''' </summary>
    Private Sub DigitalFormatValue_CustomMaskFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalFormatValue.CustomMaskChanged
        If (Not DigitalFormatValue.DataBindings("CustomMask") Is Nothing) Then
            DigitalFormatValue.DataBindings("CustomMask").WriteValue()
        End If
        UpdateSampleGauge()
    End Sub

    ''' <summary>
    ''' Saves the segment color when bound, then always redraws.
    ''' </summary>
    Private Sub SegmentColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SegmentColor.SelectedIndexChanged
        If (Not SegmentColor.DataBindings("SelectedItem") Is Nothing) Then
            SegmentColor.DataBindings("SelectedItem").WriteValue()
        End If
        UpdateSampleGauge()
    End Sub

    ''' <summary>
    ''' Works like the Colors page browse handler and writes the same CustomInsideFile setting, then
    ''' refreshes the digital selector from it.
    ''' </summary>
    Private Sub DigitalInsideColorSelection_BrowseInsideImageSelected(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalInsideColorSelection.BrowseInsideImageSelected
        Dim file As String = ""

        If (_controller.BrowseImagesSelected(file) = Windows.Forms.DialogResult.OK) Then

            ConfigurationValues.CustomInsideFile = file
            If (Not DigitalInsideColorSelection.DataBindings("ImageFile") Is Nothing) Then
                DigitalInsideColorSelection.DataBindings("ImageFile").ReadValue()
                UpdateSampleGauge()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the digital inside color, tells the controller, then redraws.
    ''' </summary>
    Private Sub DigitalInsideColorSelection_InsideColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalInsideColorSelection.InsideColorChanged
        If (Not DigitalInsideColorSelection.DataBindings("InsideColor") Is Nothing) Then
            DigitalInsideColorSelection.DataBindings("InsideColor").WriteValue()
            _controller.DigitalInsideColorChanged()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Passes the request on to the digital inside color selection control.
    ''' </summary>
    Public Sub ShowDigitalInsideFile()
        DigitalInsideColorSelection.ShowCustomInsideFile()
    End Sub

    Public Sub HideDigitalInsideFile()
        DigitalInsideColorSelection.HideCustomInsideFile()
    End Sub

    ''' <summary>
    ''' Saves a file path typed into the digital selector and redraws.
    ''' </summary>
    Private Sub DigitalInsideColorSelection_InsideFileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalInsideColorSelection.InsideFileChanged
        If (Not DigitalInsideColorSelection.DataBindings("ImageFile") Is Nothing) Then
            DigitalInsideColorSelection.DataBindings("ImageFile").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the digital stretch setting and redraws.
    ''' </summary>
    Private Sub DigitalInsideColorSelection_StrechFileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalInsideColorSelection.StrechFileChanged
        If (Not DigitalInsideColorSelection.DataBindings("StretchFile") Is Nothing) Then
            DigitalInsideColorSelection.DataBindings("StretchFile").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Saves the border flag and redraws the preview.
    ''' </summary>
    Private Sub DigitalShowBorder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DigitalShowBorder.CheckedChanged
        If (Not DigitalShowBorder.DataBindings("Checked") Is Nothing) Then
            DigitalShowBorder.DataBindings("Checked").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' The value is written and the preview redrawn on each scroll step, so the preview follows the
    ''' slider as it moves.
    ''' </summary>
    Private Sub UnlitSegmentTransparency_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles UnlitSegmentTransparency.Scroll
        If (Not UnlitSegmentTransparency.DataBindings("Value") Is Nothing) Then
            UnlitSegmentTransparency.DataBindings("Value").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub

#End Region

#Region " Custom "

    ''' <summary>
    ''' Supplies the item the binding source adds, so new rows start from the configuration's own
    ''' default custom image entry.
    ''' </summary>
    Private Sub CustomImagesDoubleBindingSource_AddingNew(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles CustomImagesDoubleBindingSource.AddingNew
        e.NewObject = WizardConfiguration.GetNewCustomImageDoubleItem()
    End Sub

#End Region

End Class
