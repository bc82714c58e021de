Imports ChartFX.WinForms.Gauge
Imports System.ComponentModel
Imports SEQUEL.Common.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Friend Class WizardView
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

#Region "Declarations"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BackgroundColorBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BackgroundColor As SEQUEL.Common.Controls.ComboBoxColor
    Friend WithEvents SampleBorder As System.Windows.Forms.Panel
    Friend WithEvents LowValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HighValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorDataGridViewTextBoxColumn As SEQUEL.Common.Controls.DataGridViewColorColumn
    Friend WithEvents PickColor As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents LowValueDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HighValueDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Image As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ImageBitmap As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CustomImageBrowse As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Tab As System.Windows.Forms.TabControl

    Private _controller As WizardViewController
    ''' <summary>
    ''' This event is raised when the wizard view is finished.
    ''' </summary>
    Public Event WizardFinished As WizardFinishedEventHandler
    ''' <summary>
    ''' Keeps track of the last textbox the cursor was in.
    ''' </summary>
    Private _selectedTextBox As TextBox
    ''' <summary>
    ''' Has the user exited the wizard by clicking either the X or the Cancel button.
    ''' </summary>
    Private UserClickedCancel As Boolean
    ''' <summary>
    ''' Determines if the form is in the process of updating; thus, ensuring sample changes don't affect the real gauge.
    ''' </summary>
    Private _isUpdating As Boolean
    ''' <summary>
    ''' Stores the color entered by the user in the color combo-box.
    ''' </summary>
    Private _findColor As Color

#Region " Windows Form Designer "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and managed objects such as
        ' the component container must not be touched then because they may already be finalized.
        ' The components field stays Nothing when the designer adds no non-visual components, so
        ' it is checked before use.
        If disposing AndAlso components IsNot Nothing Then
            ' This disposes every component registered in the designer's container. Controls
            ' placed on the form are not disposed here; the base form disposes them as children.
            components.Dispose()
        End If
        ' This runs whether disposing is True or False, so the base form always releases its
        ' window handle and child controls. Returning early before this line would leak them.
        MyBase.Dispose(disposing)
    End Sub

#End Region
#End Region

#Region " Wizard "

    Public Sub New(ByVal controller As WizardViewController)
        ' The controller is kept first, so handlers raised while the designer code runs reach it.
        _controller = controller
        InitializeComponent()
        EnableBindingFormatting(Me)
    End Sub

    ''' <summary>
    ''' The designer creates every binding with formatting enabled, so a value a control cannot take
    ''' is reported by the binding rather than thrown. Mono's Binding drops that flag; it is set
    ''' again here on the bindings of the control and all its children.
    ''' </summary>
    Private Shared Sub EnableBindingFormatting(ByVal parent As Control)
        For Each item As Binding In parent.DataBindings
            item.FormattingEnabled = True
        Next
        For Each child As Control In parent.Controls
            EnableBindingFormatting(child)
        Next
    End Sub

    ''' <summary>
    ''' The settings the wizard edits: the object its controls are bound to, and the controller's
    ''' settings until they are bound.
    ''' </summary>
    Public Property ConfigurationValues() As WizardConfiguration
        Get
            Dim boundValues As WizardConfiguration = TryCast(WizardConfigurationBindingSource.DataSource, WizardConfiguration)
            If boundValues Is Nothing Then
                Return _controller.ConfigurationValues
            End If
            Return boundValues
        End Get
        Set(ByVal value As WizardConfiguration)
            WizardConfigurationBindingSource.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Every tab page in the designer's order, so that a page shown again goes back to its place.
    ''' </summary>
    Private ReadOnly _tabPages As New List(Of TabPage)

    ''' <summary>
    ''' Labels the controls, fills the lists, binds the controller's settings and checks the option
    ''' of their gauge type, which sets up that type's styles, sample and tabs.
    ''' </summary>
    Public Sub InitializeWizard()
        _isUpdating = True
        Try
            If _controller.WizardStyle = WizardType.Properties Then
                Text = "Gauge Properties"
            Else
                Text = "Gauge Wizard"
            End If
            tabType.Text = "Type"
            tabValues.Text = "Values"
            tabLabels.Text = "Labels"
            tabRanges.Text = "Ranges"
            tabColors.Text = "Colors"
            TabAdvanced.Text = "Advanced"
            tabDigital.Text = "Digital"
            tabCustom.Text = "Custom"
            GroupBox1.Text = "Gauge type"
            optRadial.Text = "Radial"
            optHorizontal.Text = "Horizontal"
            optVertical.Text = "Vertical"
            optDigital.Text = "Digital"
            optCustom.Text = "Custom image"
            MainValueLabel.Text = "Value:"
            MinValueLabel.Text = "Minimum:"
            MaxValueLabel.Text = "Maximum:"
            ShowMainValue.Text = "Show the value"
            ShowGaugeReferenceBar.Text = "Show the scale"
            ShowLabels.Text = "Show the scale labels"
            LabelStepLabel.Text = "Label step:"
            LabelStepError.Text = "The step is too small for the scale."
            EditLabels.Text = "Edit labels..."
            NeedleColor.Text = "Needle takes the range color"
            CustomColorGroup.Text = "Colors"
            CustomBorderLabel.Text = "Border:"
            CustomIndicatorColorLabel.Text = "Indicator:"
            CustomCapColorLabel.Text = "Cap:"
            NumberOfSegmentsLabel.Text = "Number of digits:"
            DigitalColorsGroup.Text = "Colors"
            SegmentsLabel.Text = "Segments:"
            UnlitSegmentTransparencyLabel.Text = "Unlit segment transparency:"
            Cancel.Text = My.Resources.LabelCancel
            PreviousButton.Text = "< Back"
            NextButton.Text = "Next >"
            FinishButton.Text = "Finish"
            ShowHelp.Text = "Help"
            For Each page As TabPage In Tab.TabPages
                _tabPages.Add(page)
            Next

            ' The lists come before the settings, so each bound list already holds the value the
            ' settings give it.
            BackgroundColorBindingSource.DataSource = ColorListWithDefault.GetObject()
            BorderColorBindingSource.DataSource = ColorListWithDefault.GetObject()
            IndicatorColorBindingSource.DataSource = ColorListWithDefault.GetObject()
            CapColorBindingSource.DataSource = ColorListWithDefault.GetObject()
            SegmentColorBindingSource.DataSource = ColorListWithDefault.GetObject()
            RangeColorComboBindingSource.DataSource = ColorList.GetObject()
            PalatteTypeListBindingSource.DataSource = PalatteTypeList.GetObject()
            MainValueTypeBindingSource.DataSource = SummaryTypeList.GetObject()
            MaxValueTypeBindingSource.DataSource = SummaryTypeList.GetObject()
            MinValueTypeBindingSource.DataSource = SummaryTypeList.GetObject()
            CustomImageListBindingSource.DataSource = CustomImageList.GetObject()
            LabelsFormatValue.MainFormatBindingSource.DataSource = MainValueFormatList.GetObject()
            DigitalFormatValue.MainFormatBindingSource.DataSource = MainValueFormatList.GetObject()
            ColorsInsideColorSelection.ColorListWithDefaultAndImageBindingSource.DataSource = ColorListWithDefaultAndImage.GetObject()
            DigitalInsideColorSelection.ColorListWithDefaultAndImageBindingSource.DataSource = ColorListWithDefaultAndImage.GetObject()
            ' The grids' lists are bound to the settings' lists themselves: Mono's BindingSource
            ' drops the member the designer gives before the source, and its grid fails when a
            ' member is given to a bound source again.
            RangeColorsBindingSource.DataMember = ""
            RangeColorsBindingSource.DataSource = ConfigurationValues.RangeColors
            CustomImagesDoubleBindingSource.DataMember = ""
            CustomImagesDoubleBindingSource.DataSource = ConfigurationValues.CustomImagesDouble
            ConfigurationValues = _controller.ConfigurationValues
        Finally
            _isUpdating = False
        End Try

        Dim configuredType As ViewPointGauge.GaugeType = ConfigurationValues.GaugeType
        Dim typeOption As RadioButton = GetTypeOption(configuredType)
        If typeOption.Checked Then
            _controller.GaugeStyleChanged(configuredType)
        Else
            typeOption.Checked = True
        End If
    End Sub

    Private Function GetTypeOption(ByVal gaugeType As ViewPointGauge.GaugeType) As RadioButton
        Select Case gaugeType
            Case ViewPointGauge.GaugeType.Horizontal : Return optHorizontal
            Case ViewPointGauge.GaugeType.Vertical : Return optVertical
            Case ViewPointGauge.GaugeType.Digital : Return optDigital
            Case ViewPointGauge.GaugeType.Custom : Return optCustom
            Case Else : Return optRadial
        End Select
    End Function

    ''' <summary>
    ''' The controller redraws the sample from the settings; nothing is drawn while the wizard is
    ''' being set up.
    ''' </summary>
    Public Sub UpdateSampleGauge()
        If Not _isUpdating Then
            _controller.UpdateSampleRequested()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides a tab page by name (compared without case); a page shown again takes its
    ''' place in the designer's order.
    ''' </summary>
    Public Sub SetTabVisibility(ByVal tabName As String, ByVal isVisible As Boolean)
        Dim page As TabPage = _tabPages.Find(Function(p As TabPage) String.Equals(p.Name, tabName, StringComparison.OrdinalIgnoreCase))
        If page Is Nothing Then
            Exit Sub
        End If

        If Not isVisible Then
            Tab.TabPages.Remove(page)
        ElseIf Not Tab.TabPages.Contains(page) Then
            Dim index As Integer = 0
            For Each shown As TabPage In Tab.TabPages
                If _tabPages.IndexOf(shown) < _tabPages.IndexOf(page) Then
                    index += 1
                End If
            Next
            Tab.TabPages.Insert(index, page)
        End If
    End Sub

    Public Sub ShowTypeStep()
        ShowStep(tabType)
    End Sub

    Public Sub ShowValuesStep()
        ShowStep(tabValues)
    End Sub

    Public Sub ShowLabelsStep()
        ShowStep(tabLabels)
    End Sub

    Public Sub ShowRangesStep()
        ShowStep(tabRanges)
    End Sub

    Public Sub ShowColorsStep()
        ShowStep(tabColors)
    End Sub

    Public Sub ShowDigitalStep()
        ShowStep(tabDigital)
    End Sub

    Public Sub ShowCustomStep()
        ShowStep(tabCustom)
    End Sub

    Public Sub ShowFormatStep()
        ShowStep(TabFormat)
    End Sub

    Private Sub ShowStep(ByVal page As TabPage)
        Tab.SelectedTab = page
        BannerTextMajor.Text = page.Text
    End Sub

    Public Sub EnableFinish()
        FinishButton.Enabled = True
    End Sub

    Public Sub DisableFinish()
        FinishButton.Enabled = False
    End Sub

    Public Sub EnableNextStep()
        NextButton.Enabled = True
    End Sub

    Public Sub DisableNextStep()
        NextButton.Enabled = False
    End Sub

    Public Sub EnablePreviousStep()
        PreviousButton.Enabled = True
    End Sub

    Public Sub DisablePreviousStep()
        PreviousButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows or hides every sample gauge and every style list together.
    ''' </summary>
    Public Sub SetupGaugeVisibility(ByVal isVisible As Boolean)
        RadialGauge.Visible = isVisible
        HorizontalGauge.Visible = isVisible
        VerticalGauge.Visible = isVisible
        DigitalGauge.Visible = isVisible
        lvwRadial.Visible = isVisible
        lvwHorizontal.Visible = isVisible
        lvwVertical.Visible = isVisible
        lvwDigital.Visible = isVisible
        lvwCustom.Visible = isVisible
        SampleBorder.Visible = isVisible
    End Sub

    Public Sub SetupGaugeStylesRadial()
        SetupGaugeStyles(lvwRadial, RadialGauge)
    End Sub

    Public Sub SetupGaugeStylesHorizontal()
        SetupGaugeStyles(lvwHorizontal, HorizontalGauge)
    End Sub

    Public Sub SetupGaugeStylesVertical()
        SetupGaugeStyles(lvwVertical, VerticalGauge)
    End Sub

    Public Sub SetupGaugeStylesDigital()
        SetupGaugeStyles(lvwDigital, DigitalGauge)
    End Sub

    ''' <summary>
    ''' A custom image gauge has no sample; its images are listed on the Custom tab.
    ''' </summary>
    Public Sub SetupGaugeStylesCustom()
        SetupGaugeStyles(lvwCustom, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the custom images again after their list changed. Mono's grid adds a row when the
    ''' list's position moves while its only row is the one for new entries, so that row is taken
    ''' away meanwhile.
    ''' </summary>
    Private Sub RefreshCustomImages()
        Dim allowAddRows As Boolean = CustomImageGrid.AllowUserToAddRows
        CustomImageGrid.AllowUserToAddRows = False
        CustomImagesDoubleBindingSource.CurrencyManager.Refresh()
        CustomImageGrid.AllowUserToAddRows = allowAddRows
    End Sub

    ''' <summary>
    ''' Shows the style list of the type with the configured style selected (its first style when
    ''' the configured one belongs to another type), and the type's sample gauge.
    ''' </summary>
    Private Sub SetupGaugeStyles(ByVal styleList As ListView, ByVal sampleGauge As Control)
        styleList.Dock = DockStyle.Top
        styleList.Visible = True

        Dim selectedStyle As ListViewItem = Nothing
        For Each item As ListViewItem In styleList.Items
            If String.Equals(item.Tag.ToString(), ConfigurationValues.GaugeStyle, StringComparison.OrdinalIgnoreCase) Then
                selectedStyle = item
            End If
        Next
        If selectedStyle Is Nothing Then
            selectedStyle = styleList.Items(0)
            ConfigurationValues.GaugeStyle = selectedStyle.Tag.ToString()
        End If
        selectedStyle.Selected = True

        If sampleGauge IsNot Nothing Then
            sampleGauge.Visible = True
            PlaceSampleGauge()
            SampleBorder.Visible = True
            UpdateSampleGauge()
        End If
    End Sub

    ''' <summary>
    ''' Lays the sample over the part of the tab pages that the steps of its type leave free.
    ''' </summary>
    Private Sub setupWizardGauges()
        SampleBorder.BringToFront()
        PlaceSampleGauge()
    End Sub

    Private Sub PlaceSampleGauge()
        Dim sample As Rectangle
        Select Case ConfigurationValues.GaugeType
            Case ViewPointGauge.GaugeType.Horizontal : sample = New Rectangle(250, 150, 235, 90)
            Case ViewPointGauge.GaugeType.Vertical : sample = New Rectangle(390, 100, 95, 145)
            Case ViewPointGauge.GaugeType.Digital : sample = New Rectangle(250, 195, 235, 52)
            Case Else : sample = New Rectangle(330, 100, 150, 145)
        End Select
        sample.Offset(Tab.Left + tabType.Left, Tab.Top + tabType.Top)
        SampleBorder.Bounds = sample
    End Sub

#End Region
End Class
