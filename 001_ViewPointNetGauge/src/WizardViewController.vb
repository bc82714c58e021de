' Drives a multi-step gauge configuration dialog: it holds a WizardConfiguration built from the
' caller's IGaugeConfiguration, switches the WizardView between steps, and enables or disables the
' Next, Previous and Finish buttons from the validity of that configuration. Value keys the view
' cannot check itself are sent out through the ValueRequested event, and the answers come back
' through RequestResults, which marshals onto the view's UI thread before storing them. Every step
' change and accepted value feeds UpdateSampleRequested, which re-applies the configuration to the
' sample gauge unless an update is already running. On finish the configuration is translated into
' WizardFinishedEventArgs and WizardFinished is raised after the view is closed and disposed.
Imports SEQUEL.UI
Imports ChartFX.WinForms.Gauge

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class WizardViewController
#Region "Nested enums..."
    ''' <summary>
    ''' Step numbers run from 1 to 9; SetWizardStep has no branch for Advanced, so asking for that
    ''' step reaches its Case Else and throws NotImplementedException.
    ''' </summary>
    Public Enum WizardSteps
        Type = 1
        [Values] = 2
        [Labels] = 3
        Ranges = 4
        Colors = 5
        Advanced = 6
        Digital = 7
        Custom = 8
        Format = 9
    End Enum
#End Region

#Region "Constants..."
    ''' <summary>
    ''' Tab names passed to WizardView.SetTabVisibility by the GaugeStyleChanged helpers to show or
    ''' hide tabs for each gauge type.
    ''' </summary>
    Private Const TabCustomImageName As String = "tabCustom"
    Private Const TabDigitalName As String = "tabDigital"
    Private Const TabColorsName As String = "tabColors"
    Private Const TabRangesName As String = "tabRanges"
    Private Const TabLabelsName As String = "tabLabels"
    Private Const TabValuesName As String = "tabValues"
    Private Const TabTypeName As String = "tabType"
    Private Const TabFormatName As String = "tabFormat"
#End Region

#Region "Private fields..."
    ''' <summary>
    ''' The view is created anew by each Show call; most members dereference it, so Show must run
    ''' before them.
    ''' </summary>
    Private _wizard As WizardView
    ''' <summary>
    ''' Shared, so the parent form from the most recently constructed controller becomes the owner
    ''' for every controller's view.
    ''' </summary>
    Private Shared _ownerForm As Form
#End Region

#Region "Events..."
    ''' <summary>
    ''' Raised synchronously on the calling thread, unlike ValueRequested and DebugPrintRequest; the
    ''' args flag is True when raised from OnCancelWizard and False from OnFinishWizard.
    ''' </summary>
    Public Event WizardFinished As EventHandler(Of WizardFinishedEventArgs)

#End Region

#Region "Raising handlers..."
    ''' <summary>
    ''' Backing store for ValueRequested handlers, keyed by EVENT_VALUEREQUESTED.
    ''' </summary>
    Private valueRequestedEventList As New System.ComponentModel.EventHandlerList
    Private EVENT_VALUEREQUESTED As String = "ValueRequested"

    ''' <summary>
    ''' Raising this event does not wait for handlers, and MainValueRequest, MaxValueRequest and
    ''' MinValueRequest never read the args back; the answer is expected later through
    ''' RequestResults, matched by key type and value key.
    ''' </summary>
    Public Custom Event ValueRequested As EventHandler(Of ValueRequestedEventArgs)
        AddHandler(ByVal value As EventHandler(Of ValueRequestedEventArgs))
            valueRequestedEventList.AddHandler(EVENT_VALUEREQUESTED, value)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of ValueRequestedEventArgs))
            valueRequestedEventList.RemoveHandler(EVENT_VALUEREQUESTED, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ValueRequestedEventArgs)
            Dim handler As EventHandler(Of ValueRequestedEventArgs) = TryCast(valueRequestedEventList(EVENT_VALUEREQUESTED), EventHandler(Of ValueRequestedEventArgs))
            If (handler IsNot Nothing) Then
                ' BeginInvoke runs the handler on a thread-pool thread, which is why
                ' RequestResults has to check InvokeRequired before touching the view.
                handler.BeginInvoke(sender, e, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event
#End Region

#Region "Constructors..."
    ''' <summary>
    ''' Throws ArgumentException for a null configuration; the parent form may be Nothing and is
    ''' only used later as the view's owner.
    ''' </summary>
    Public Sub New(ByVal controlConfiguration As IGaugeConfiguration, ByVal parentForm As Form)
        If (controlConfiguration Is Nothing) Then
            Throw New ArgumentException("WizardViewController needs to have an IGaugeConfiguration to configure.")
        End If

        _ownerForm = parentForm

        ' The controller edits this new WizardConfiguration; the caller's IGaugeConfiguration is
        ' only read here through the translator.
        _configurationValues = New WizardConfiguration
        Dim translator As ConfigurationToWizardConfiguration = ConfigurationToWizardConfiguration.GetTranslator()

        translator.Translate(controlConfiguration, _configurationValues)
    End Sub
#End Region

#Region "Properties..."
    ''' <summary>
    ''' Reports False when no view has been created yet instead of throwing.
    ''' </summary>
    Public ReadOnly Property IsWizardVisible() As Boolean
        Get
            If (_wizard IsNot Nothing) Then
                Return _wizard.Visible
            End If

            Return False
        End Get
    End Property

    Private _currentStep As WizardSteps
    Public Property CurrentStep() As WizardSteps
        Get
            Return _currentStep
        End Get
        Set(ByVal newStep As WizardSteps)
            _currentStep = newStep
        End Set
    End Property

    Private _configurationValues As WizardConfiguration
    Public Property ConfigurationValues() As WizardConfiguration
        Get
            Return _configurationValues
        End Get
        Set(ByVal newConfiguration As WizardConfiguration)
            _configurationValues = newConfiguration
        End Set
    End Property

    ''' <summary>
    ''' Unlike IsWizardVisible, this throws when Show has not been called.
    ''' </summary>
    Public ReadOnly Property CurrentGauge() As ChartFX.WinForms.Gauge.BaseGauge
        Get
            If (_wizard Is Nothing) Then
                Throw New ArgumentNullException("Wizard is not set.")
            End If

            Return _wizard.GetCurrentGauge()
        End Get
    End Property

    Private _wizardStyle As WizardType
    Public Property WizardStyle() As WizardType
        Get
            Return _wizardStyle
        End Get
        Set(ByVal value As WizardType)
            _wizardStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily on the first Show and then reused for every later view this controller shows.
    ''' </summary>
    Private _formManager As FormManager
#End Region

#Region "Public methods..."
    ''' <summary>
    ''' A new WizardView is built on each call, so any earlier view reference is replaced. The
    ''' sequence matters: the view must be initialized before SetWizardStep, which needs its
    ''' controls, and the step must be set before the style setup and value requests run.
    ''' </summary>
    Public Sub Show(ByVal wizardStyle As WizardType)
        If (IsNothing(_formManager)) Then
            _formManager = New FormManager
        End If

        _wizard = New WizardView(Me)
        _wizardStyle = wizardStyle

        _wizard.InitializeWizard()

        ' Both styles start on the Type step; this also runs the first sample update and sets the
        ' flow buttons.
        SetWizardStep(WizardSteps.Type)

        If (_wizardStyle = WizardType.Wizard) Then
            _wizard.SetupWizardStyle()
        Else
            _wizard.SetupPropertiesStyle()
            ' In properties style the user can jump straight to any tab, so the main, maximum and
            ' minimum values are requested at once to fill in their validity before Finish is
            ' judged.
            MainValueRequest()
            MaxValueRequest()
            MinValueRequest()
        End If

        ' Owner is assigned before FormManager shows the form.
        _wizard.Owner = _ownerForm
        _formManager.ShowForm(_wizard)
    End Sub

    ''' <summary>
    ''' Closes without raising WizardFinished, marshalling onto the view's thread with a blocking
    ''' Invoke when called from another thread.
    ''' </summary>
    Public Sub Close()
        If (_wizard.InvokeRequired) Then
            _wizard.Invoke(New FireOnCancelWizard(AddressOf OnCancelWizard), New Object() {False})
        Else
            OnCancelWizard(False)
        End If
    End Sub

    Private Delegate Sub FireUpdateSelection(ByVal newVal As String)

    ''' <summary>
    ''' Blocks the calling thread until the view has applied the new selection when called off the
    ''' UI thread.
    ''' </summary>
    Public Sub UpdateSelection(ByVal newVal As String)
        If (_wizard Is Nothing) Then
            Throw New ArgumentNullException("Wizard is not set.")
        End If

        If (_wizard.InvokeRequired) Then
            _wizard.Invoke(New FireUpdateSelection(AddressOf InnerUpdateSelection), New Object() {newVal})
        Else
            InnerUpdateSelection(newVal)
        End If
    End Sub

    ''' <summary>
    ''' Must run on the view's UI thread; UpdateSelection guarantees this for callers on other
    ''' threads.
    ''' </summary>
    Public Sub InnerUpdateSelection(ByVal newVal As String)
        _wizard.UpdateSelection(newVal)
    End Sub
#End Region

#Region "Private methods..."

    ''' <summary>
    ''' Central step switch: builds the step's controls, records CurrentStep, recomputes the flow
    ''' buttons and then refreshes the sample once.
    ''' </summary>
    Private Sub SetWizardStep(ByVal newStep As WizardSteps)
        If (_wizard Is Nothing) Then
            Throw New ArgumentNullException("Wizard is not set.")
        End If


        Try
            ' While this flag is set, any UpdateSampleRequested raised by the step helpers only
            ' records the request; the single refresh happens after the Finally clears the flag.
            _suspendUpdate = True
            _wizard.SuspendLayout()
            Select Case newStep
                Case WizardSteps.Colors
                    SetWizardStepColors()
                Case WizardSteps.Custom
                    _wizard.ShowCustomStep()
                Case WizardSteps.Digital
                    SetWizardStepDigital()
                Case WizardSteps.Labels
                    SetWizardStepLabels()
                Case WizardSteps.Ranges
                    SetWizardStepRanges()
                Case WizardSteps.Type
                    _wizard.ShowTypeStep()
                Case WizardSteps.Values
                    _wizard.ShowValuesStep()
                Case WizardSteps.Format
                    _wizard.ShowFormatStep()
                ' Advanced and any unlisted value land here.
                Case Else
                    Throw New NotImplementedException()
            End Select

            ' CurrentStep must be updated before CheckFlowButtons, which chooses its rules from
            ' it.
            Me.CurrentStep = newStep

            CheckFlowButtons()
        Catch ex As Exception
            HandleError(ex)
            ' The error is reported through DebugPrintRequest and still propagates to the caller.
            Throw
        Finally
            _suspendUpdate = False
        End Try

        ' Applies any update deferred while _suspendUpdate was set above.
        UpdateSampleRequested()
        _wizard.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The labels step also shows or hides the custom labels controls according to
    ''' ShowGaugeReferenceBar.
    ''' </summary>
    Private Sub SetWizardStepLabels()
        ' draw the components for the edit control
        _wizard.ShowLabelsStep()
        SetupShowGaugeReferenceBar()
    End Sub

    ''' <summary>
    ''' The colors step shows the inside-image file picker only for the image colour choice, and the
    ''' cap colour only for radial gauges.
    ''' </summary>
    Private Sub SetWizardStepColors()
        ' draw the components for the edit control
        _wizard.ShowColorsStep()
        ColorsCustomInsideChanged()
        SetupCapColor()
    End Sub

    ''' <summary>
    ''' The digital step uses the same CustomInsideColor value as the colors step to decide on its
    ''' file picker.
    ''' </summary>
    Private Sub SetWizardStepDigital()
        ' draw the components for the edit control
        _wizard.ShowDigitalStep()
        DigitalInsideColorChanged()
    End Sub

    ''' <summary>
    ''' The needle colour control on the ranges step is shown only for radial gauges.
    ''' </summary>
    Private Sub SetWizardStepRanges()
        ' draw the components for the edit control
        _wizard.ShowRangesStep()
        SetupRangesNeedleColor()
    End Sub

    ''' <summary>
    ''' Forward path depends on gauge type: radial, horizontal and vertical go Type, Values, Labels,
    ''' Ranges, Colors, Format; digital goes Type, Values, Digital, Format; custom goes Type,
    ''' Values, Custom, Format.
    ''' </summary>
    Public Sub NextStep()
        Select Case CurrentStep
            Case WizardSteps.Type
                SetWizardStep(WizardSteps.Values)
            Case WizardSteps.Values
                ' The branch reads the gauge type stored in ConfigurationValues, which the
                ' GaugeStyleChanged helpers set.
                Select Case Me.ConfigurationValues.GaugeType
                    Case ViewPointGauge.GaugeType.Digital
                        SetWizardStep(WizardSteps.Digital)
                    Case ViewPointGauge.GaugeType.Custom
                        SetWizardStep(WizardSteps.Custom)
                    Case Else
                        SetWizardStep(WizardSteps.Labels)
                End Select
            Case WizardSteps.Labels
                SetWizardStep(WizardSteps.Ranges)
            Case WizardSteps.Ranges
                SetWizardStep(WizardSteps.Colors)
            Case WizardSteps.Colors
                SetWizardStep(WizardSteps.Format)
            Case WizardSteps.Digital
                SetWizardStep(WizardSteps.Format)
            Case WizardSteps.Custom
                SetWizardStep(WizardSteps.Format)
            ' Format is the last step, so Next has nowhere to go; CheckFormatFlowButtons disables
            ' the Next button on this step.
            Case WizardSteps.Format
                Throw New NotImplementedException(My.Resources.Resources.ExceptionNextNotValid)

            ' Advanced leaves the current step unchanged.
            Case WizardSteps.Advanced
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors NextStep backwards; Type has no case, so Previous on the first step does nothing.
    ''' </summary>
    Public Sub PreviousStep()
        Select Case CurrentStep
            Case WizardSteps.Values
                SetWizardStep(WizardSteps.Type)
            Case WizardSteps.Labels
                SetWizardStep(WizardSteps.Values)
            Case WizardSteps.Ranges
                SetWizardStep(WizardSteps.Labels)
            Case WizardSteps.Colors
                SetWizardStep(WizardSteps.Ranges)
            Case WizardSteps.Digital
                SetWizardStep(WizardSteps.Values)
            Case WizardSteps.Custom
                SetWizardStep(WizardSteps.Values)
            Case WizardSteps.Format
                ' Format is reached from a different step per gauge type, so going back must pick
                ' the same one NextStep came from.
                Select Case Me.ConfigurationValues.GaugeType
                    Case ViewPointGauge.GaugeType.Digital
                        SetWizardStep(WizardSteps.Digital)
                    Case ViewPointGauge.GaugeType.Custom
                        SetWizardStep(WizardSteps.Custom)
                    Case Else
                        SetWizardStep(WizardSteps.Colors)
                End Select

            Case WizardSteps.Advanced
        End Select
    End Sub

    ''' <summary>
    ''' These On...Selected handlers switch steps only in properties style, where each tab can be
    ''' chosen freely; in wizard style movement goes through NextStep and PreviousStep.
    ''' </summary>
    Public Sub OnTypeSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Type)
        End If
    End Sub

    Public Sub OnValuesSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Values)
        End If
    End Sub

    Public Sub OnLabelsSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Labels)
        End If
    End Sub

    Public Sub OnRangesSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Ranges)
        End If
    End Sub

    Public Sub OnColorsSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Colors)
        End If
    End Sub

    Public Sub OnDigitalSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Digital)
        End If
    End Sub

    Public Sub OnCustomSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Custom)
        End If
    End Sub

    Public Sub OnFormatSelected()
        If (WizardStyle = WizardType.Properties) Then
            SetWizardStep(WizardSteps.Format)
        End If
    End Sub

    ''' <summary>
    ''' Lets Close run OnCancelWizard on the view's thread through Control.Invoke.
    ''' </summary>
    Private Delegate Sub FireOnCancelWizard(ByVal fireEvent As Boolean)

    ''' <summary>
    ''' Closes before raising so handlers see the view already closed; disposal follows the event.
    ''' Close passes False, so that path raises nothing.
    ''' </summary>
    Public Sub OnCancelWizard(ByVal fireEvent As Boolean)
        _wizard.Close()
        If (fireEvent) Then
            RaiseEvent WizardFinished(Me, New WizardFinishedEventArgs(True))
        End If

        _wizard.Dispose()
    End Sub

    ''' <summary>
    ''' Sequence: flush any pending sample update, translate the controller into the finish args,
    ''' close and dispose the view, then raise WizardFinished, so handlers should read results from
    ''' the args rather than the view.
    ''' </summary>
    Public Sub OnFinishWizard()
        Dim args As New WizardFinishedEventArgs(False)
        ' Called directly rather than through UpdateSampleRequested, so it applies only if a
        ' request is still pending and no update is running.
        UpdateSample()
        Dim translator As WizardToWizardFinishedTranslator = WizardToWizardFinishedTranslator.GetTranslator()
        translator.Translate(Me, args)
        _wizard.DialogResult = DialogResult.OK
        _wizard.Close()
        _wizard.Dispose()

        RaiseEvent WizardFinished(Me, args)
    End Sub

    ''' <summary>
    ''' Each step helper sets its own button state; afterwards, if Finish ended up enabled,
    ''' CanFinish gets the last word. For example, the Colors step always enables Finish, but it is
    ''' disabled again here when the minimum value is invalid.
    ''' </summary>
    Private Sub CheckFlowButtons()
        Select Case CurrentStep
            Case WizardSteps.Type : CheckTypeFlowButtons()
            Case WizardSteps.Values : CheckValuesFlowButtons()
            Case WizardSteps.Colors : CheckColorsFlowButtons()
            Case WizardSteps.Digital : CheckDigitalFlowButtons()
            Case WizardSteps.Custom : CheckCustomFlowButtons()
            Case WizardSteps.Format : CheckFormatFlowButtons()
            Case WizardSteps.Labels : CheckLabelsFlowButtons()
            Case Else
                _wizard.EnableFinish()
                _wizard.EnableNextStep()
                _wizard.EnablePreviousStep()
        End Select

        ' Only narrows: a Finish button already disabled by the step helper is never re-enabled
        ' here.
        If (_wizard.FinishButton.Enabled) Then
            Dim config As WizardConfiguration = Me.ConfigurationValues

            If (CanFinish()) Then
                _wizard.EnableFinish()
            Else
                _wizard.DisableFinish()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finish needs valid main, maximum and minimum values and a valid label step; a custom gauge
    ''' also needs at least one image whose range is not 0 to 0.
    ''' </summary>
    Private Function CanFinish() As Boolean
        Dim config As WizardConfiguration
        config = Me.ConfigurationValues

        ' And, not AndAlso, so all four checks are evaluated every time.
        Dim canFinishFlag As Boolean = config.IsMainValueValid() And _
                            config.IsMaxValueValid() And _
                            config.IsMinValueValid() And _
                            config.LabelStepValid

        If (canFinishFlag) Then
            If (config.GaugeType = ViewPointGauge.GaugeType.Custom) Then
                If (config.CustomImagesDouble.Count = 0) Then
                    canFinishFlag = False
                Else
                    Dim firstImage As ICustomImageItem(Of Double) = config.CustomImagesDouble(0)
                    ' Only the first image is checked: Low 0 and High 0 blocks Finish, while Low 0
                    ' and High 10 allows it.
                    If ((firstImage.HighValue = 0) And (firstImage.LowValue = 0)) Then
                        canFinishFlag = False
                    End If
                End If
            End If
        End If

        Return canFinishFlag
    End Function

    ''' <summary>
    ''' Previous is disabled because Type is the first step; Next is always allowed from here.
    ''' </summary>
    Private Sub CheckTypeFlowButtons()
        Dim config As WizardConfiguration
        config = Me.ConfigurationValues

        If (CanFinish()) Then
            _wizard.EnableFinish()
        Else
            _wizard.DisableFinish()
        End If

        _wizard.EnableNextStep()
        _wizard.DisablePreviousStep()
    End Sub

    ''' <summary>
    ''' Next depends only on the three values, while Finish also needs CanFinish; for custom gauges
    ''' Finish stays disabled on this step, since images are chosen later.
    ''' </summary>
    Private Sub CheckValuesFlowButtons()
        Dim config As WizardConfiguration
        config = Me.ConfigurationValues

        If (config.IsMainValueValid() AndAlso _
            config.IsMaxValueValid() AndAlso _
            config.IsMinValueValid()) Then
            _wizard.EnableNextStep()
        Else
            _wizard.DisableNextStep()
        End If

        If (config.GaugeType <> ViewPointGauge.GaugeType.Custom AndAlso (CanFinish())) Then
            _wizard.EnableFinish()
        Else
            _wizard.DisableFinish()
        End If

        config = Nothing
        _wizard.EnablePreviousStep()
    End Sub

    ''' <summary>
    ''' Digital and colors steps enable all three buttons; CheckFlowButtons may still disable Finish
    ''' afterwards through CanFinish.
    ''' </summary>
    Private Sub CheckDigitalFlowButtons()
        _wizard.EnableNextStep()
        _wizard.EnablePreviousStep()
        _wizard.EnableFinish()
    End Sub

    Private Sub CheckColorsFlowButtons()
        _wizard.EnableNextStep()
        _wizard.EnablePreviousStep()
        _wizard.EnableFinish()
    End Sub

    ''' <summary>
    ''' Next and Finish are tied together because the custom step's only rule is CanFinish, which
    ''' includes the image check.
    ''' </summary>
    Private Sub CheckCustomFlowButtons()
        _wizard.EnablePreviousStep()
        If (CanFinish()) Then
            _wizard.EnableNextStep()
            _wizard.EnableFinish()
        Else
            _wizard.DisableNextStep()
            _wizard.DisableFinish()
        End If
    End Sub

    ''' <summary>
    ''' Next is disabled because Format has no following step in NextStep.
    ''' </summary>
    Private Sub CheckFormatFlowButtons()
        _wizard.DisableNextStep()
        _wizard.EnablePreviousStep()
        _wizard.EnableFinish()
    End Sub

    ''' <summary>
    ''' Next and Finish follow LabelStepValid, which LabelStepChanged sets.
    ''' </summary>
    Private Sub CheckLabelsFlowButtons()

        If (Me.ConfigurationValues.LabelStepValid) Then
            _wizard.EnableFinish()
            _wizard.EnableNextStep()
        Else
            _wizard.DisableFinish()
            _wizard.DisableNextStep()
        End If

        _wizard.EnablePreviousStep()
    End Sub

    ''' <summary>
    ''' Lets the view recheck the buttons after the custom image list changes, since CanFinish
    ''' inspects the first image.
    ''' </summary>
    Friend Sub OnCustomImageChanged()
        CheckFlowButtons()
    End Sub

    ''' <summary>
    ''' Does nothing when no view exists. The sample gauge is hidden first; the helper for the
    ''' chosen type stores the type, restyles the gauge and sets the tab set.
    ''' </summary>
    Public Sub GaugeStyleChanged(ByVal newGaugeType As ViewPointGauge.GaugeType)
        If (_wizard Is Nothing) Then
            Return
        End If

        _wizard.SetupGaugeVisibility(False)

        Select Case newGaugeType
            Case ViewPointGauge.GaugeType.Radial : GaugeStyleChangedRadial()
            Case ViewPointGauge.GaugeType.Horizontal : GaugeStyleChangedHorizontal()
            Case ViewPointGauge.GaugeType.Vertical : GaugeStyleChangedVertical()
            Case ViewPointGauge.GaugeType.Digital : GaugeStyleChangedDigital()
            Case ViewPointGauge.GaugeType.Custom : GaugeStyleChangedCustom()
            ' An unknown type returns with the gauge still hidden and the stored type unchanged.
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Radial, horizontal and vertical show the same six tabs and hide the digital and custom-image
    ''' tabs; only the style setup differs.
    ''' </summary>
    Private Sub GaugeStyleChangedRadial()
        ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Radial
        With _wizard
            .SetupGaugeStylesRadial()

            .SetTabVisibility(TabTypeName, True)
            .SetTabVisibility(TabValuesName, True)
            .SetTabVisibility(TabLabelsName, True)
            .SetTabVisibility(TabRangesName, True)
            .SetTabVisibility(TabColorsName, True)
            .SetTabVisibility(TabDigitalName, False)
            .SetTabVisibility(TabCustomImageName, False)
            .SetTabVisibility(TabFormatName, True)

        End With
    End Sub

    Private Sub GaugeStyleChangedHorizontal()
        ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Horizontal
        With _wizard
            .SetupGaugeStylesHorizontal()

            .SetTabVisibility(TabTypeName, True)
            .SetTabVisibility(TabValuesName, True)
            .SetTabVisibility(TabLabelsName, True)
            .SetTabVisibility(TabRangesName, True)
            .SetTabVisibility(TabColorsName, True)
            .SetTabVisibility(TabDigitalName, False)
            .SetTabVisibility(TabCustomImageName, False)
            .SetTabVisibility(TabFormatName, True)
        End With
    End Sub

    Private Sub GaugeStyleChangedVertical()
        ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Vertical
        With _wizard
            .SetupGaugeStylesVertical()

            .SetTabVisibility(TabTypeName, True)
            .SetTabVisibility(TabValuesName, True)
            .SetTabVisibility(TabLabelsName, True)
            .SetTabVisibility(TabRangesName, True)
            .SetTabVisibility(TabColorsName, True)
            .SetTabVisibility(TabDigitalName, False)
            .SetTabVisibility(TabCustomImageName, False)
            .SetTabVisibility(TabFormatName, True)
        End With
    End Sub

    ''' <summary>
    ''' Digital gauges keep only the Type, Values, Digital and Format tabs.
    ''' </summary>
    Private Sub GaugeStyleChangedDigital()
        ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Digital
        With _wizard
            .SetupGaugeStylesDigital()

            .SetTabVisibility(TabTypeName, True)
            .SetTabVisibility(TabValuesName, True)
            .SetTabVisibility(TabLabelsName, False)
            .SetTabVisibility(TabRangesName, False)
            .SetTabVisibility(TabColorsName, False)
            .SetTabVisibility(TabDigitalName, True)
            .SetTabVisibility(TabCustomImageName, False)
            .SetTabVisibility(TabFormatName, True)
        End With
    End Sub

    ''' <summary>
    ''' Custom gauges keep only the Type, Values, Custom image and Format tabs.
    ''' </summary>
    Private Sub GaugeStyleChangedCustom()
        ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Custom
        With _wizard
            .SetupGaugeStylesCustom()

            .SetTabVisibility(TabTypeName, True)
            .SetTabVisibility(TabValuesName, True)
            .SetTabVisibility(TabLabelsName, False)
            .SetTabVisibility(TabRangesName, False)
            .SetTabVisibility(TabColorsName, False)
            .SetTabVisibility(TabDigitalName, False)
            .SetTabVisibility(TabCustomImageName, True)
            .SetTabVisibility(TabFormatName, True)
        End With
    End Sub

    ''' <summary>
    ''' Signature matches RequestResults so the reply can be re-posted to the view's thread with
    ''' BeginInvoke.
    ''' </summary>
    Private Delegate Sub FireRequestResults(ByVal keyType As ValueRequestedKeyType, ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)

    ''' <summary>
    ''' Entry point for answers to ValueRequested, which may arrive on any thread. cancel True marks
    ''' the value invalid; otherwise value is stored. Replies that arrive after the view is disposed
    ''' are dropped, and exceptions are reported through HandleError instead of reaching the caller.
    ''' </summary>
    Public Sub RequestResults(ByVal keyType As ValueRequestedKeyType, ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)
        Try
            If (_wizard.IsDisposed) Then
                Exit Sub
            End If

            If (_wizard.InvokeRequired) Then
                ' BeginInvoke queues the work without blocking the replying thread, unlike the
                ' blocking Invoke used by Close and UpdateSelection.
                _wizard.BeginInvoke(New FireRequestResults(AddressOf InnerRequestResults), New Object() {keyType, valueKey, cancel, value})
            Else
                InnerRequestResults(keyType, valueKey, cancel, value)
            End If
            Exit Sub
        Catch ex As Exception
            HandleError(ex)
            Exit Sub
        End Try
    End Sub

    Public ReadOnly Property isDisposed() As Boolean
        Get
            If (_wizard Is Nothing) Then
                Return True
            End If

            Return _wizard.IsDisposed
        End Get
    End Property

    ''' <summary>
    ''' Checks disposal again because the view may have been disposed between the post and this call
    ''' running.
    ''' </summary>
    Private Sub InnerRequestResults(ByVal keyType As ValueRequestedKeyType, ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)
        Try
            If (_wizard.IsDisposed) Then
                Exit Sub
            End If

            ' Unmatched key types store nothing, but the buttons are still recomputed below.
            Select Case keyType
                Case ValueRequestedKeyType.MainValue
                    InnerRequestResultsMain(valueKey, cancel, value)
                Case ValueRequestedKeyType.MaxValue
                    InnerRequestResultsMax(valueKey, cancel, value)
                Case ValueRequestedKeyType.MinValue
                    InnerRequestResultsMin(valueKey, cancel, value)

            End Select

            ' Runs after the stored value changes, since Next and Finish depend on value validity.
            CheckFlowButtons()

            Exit Sub
        Catch ex As Exception
            HandleError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The helpers for main, maximum and minimum differ only in which fields they update.
    ''' </summary>
    Private Sub InnerRequestResultsMain(ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)
        ' A reply whose key no longer matches the current key is stale and ignored, so an answer
        ' for text the user has since changed cannot mark the new text valid.
        If (valueKey = ConfigurationValues.MainValueKey) Then
            If (Not cancel) Then
                ConfigurationValues.MainValueActual = value
                ConfigurationValues.MainValueValid = True
                UpdateSampleRequested()
            Else
                ConfigurationValues.MainValueValid = False
            End If

            _wizard.ShowValidMainValue(ConfigurationValues.MainValueValid)

            Exit Sub
        End If
    End Sub

    Private Sub InnerRequestResultsMax(ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)
        If (valueKey = ConfigurationValues.MaxValueKey) Then
            If (Not cancel) Then
                ConfigurationValues.MaxValueActual = value
                ConfigurationValues.MaxValueValid = True
                UpdateSampleRequested()
            Else
                ConfigurationValues.MaxValueValid = False
            End If
            _wizard.ShowValidMaxValue(ConfigurationValues.MaxValueValid)
            Exit Sub
        End If
    End Sub

    Private Sub InnerRequestResultsMin(ByVal valueKey As String, ByVal cancel As Boolean, ByVal value As Double)
        If (valueKey = ConfigurationValues.MinValueKey) Then
            If (Not cancel) Then
                ConfigurationValues.MinValueActual = value
                ConfigurationValues.MinValueValid = True
                UpdateSampleRequested()
            Else
                ConfigurationValues.MinValueValid = False
            End If
            _wizard.ShowValidMinValue(ConfigurationValues.MinValueValid)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Takes the configuration from the view first, so the request below uses the key just entered.
    ''' The value-type control is enabled only for keys that span multiple cells.
    ''' </summary>
    Public Sub MainValueChanged()
        If (_wizard IsNot Nothing) Then
            ' Replaces the controller's configuration reference with the view's instance.
            ConfigurationValues = _wizard.ConfigurationValues

            If (ConfigurationValues.IsMainValueMultipleCells()) Then
                _wizard.EnableMainValueType()
            Else
                _wizard.DisableMainValueType()
            End If


            ' Validity stays as it was until RequestResults answers.
            MainValueRequest()
            CheckFlowButtons()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the maximum and minimum requests, the main value always goes through the event; it
    ''' has no local shortcut.
    ''' </summary>
    Private Sub MainValueRequest()
        Dim args As New ValueRequestedEventArgs

        args.KeyType = ValueRequestedKeyType.MainValue
        args.ValueKey = ConfigurationValues.MainValueKey

        RaiseEvent ValueRequested(Me, args)
    End Sub

    ''' <summary>
    ''' Same sequence as MainValueChanged, applied to the maximum value.
    ''' </summary>
    Public Sub MaxValueChanged()
        If (_wizard IsNot Nothing) Then
            ConfigurationValues = _wizard.ConfigurationValues
            If (ConfigurationValues.IsMaxValueMultipleCells()) Then
                _wizard.EnableMaxValueType()
            Else
                _wizard.DisableMaxValueType()
            End If

            MaxValueRequest()
            CheckFlowButtons()
        End If
    End Sub

    ''' <summary>
    ''' Resolves locally when it can, otherwise asks the host. Example: "50" passes IsNumeric and is
    ''' marked valid at once without an event; text matching the auto-select resource string is
    ''' treated the same way.
    ''' </summary>
    Private Sub MaxValueRequest()
        ' The auto-select comparison ignores case under the invariant culture.
        If ((ConfigurationValues.MaxValue.Equals(My.Resources.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase)) OrElse _
            (IsNumeric(ConfigurationValues.MaxValue))) Then

            ConfigurationValues.MaxValueValid = True

            _wizard.ShowValidMaxValue(ConfigurationValues.MaxValueValid)

            Return
        End If
        ' Any other text is sent as a key; validity is set later by InnerRequestResultsMax.
        Dim args As New ValueRequestedEventArgs

        args.ValueKey = ConfigurationValues.MaxValueKey
        args.KeyType = ValueRequestedKeyType.MaxValue

        RaiseEvent ValueRequested(Me, args)
    End Sub

    Public Sub MinValueChanged()
        If (_wizard IsNot Nothing) Then
            ConfigurationValues = _wizard.ConfigurationValues
            If (ConfigurationValues.IsMinValueMultipleCells()) Then
                _wizard.EnableMinValueType()
            Else
                _wizard.DisableMinValueType()
            End If

            MinValueRequest()
            CheckFlowButtons()
        End If
    End Sub

    ''' <summary>
    ''' Same local shortcut as MaxValueRequest, applied to the minimum value.
    ''' </summary>
    Private Sub MinValueRequest()
        If ((ConfigurationValues.MinValue.Equals(My.Resources.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase)) OrElse _
            (IsNumeric(ConfigurationValues.MinValue))) Then

            ConfigurationValues.MinValueValid = True

            _wizard.ShowValidMinValue(ConfigurationValues.MinValueValid)

            Return
        End If
        Dim args As New ValueRequestedEventArgs

        args.ValueKey = ConfigurationValues.MinValueKey
        args.KeyType = ValueRequestedKeyType.MinValue

        RaiseEvent ValueRequested(Me, args)
    End Sub

    ''' <summary>
    ''' Validates the label step and returns the result, also storing it in LabelStepValid for the
    ''' flow buttons. Returns False when no current gauge exists.
    ''' </summary>
    Public Function LabelStepChanged() As Boolean
        Dim gauge As ChartFX.WinForms.Gauge.BaseGauge

        Dim result As Boolean
        Dim minimumStep As Double

        gauge = _wizard.GetCurrentGauge()
        If (gauge IsNot Nothing) Then
            Dim testValue As Double
            ' Text that does not parse, including the auto-select keyword, is accepted as valid
            ' below rather than rejected.
            If (Double.TryParse(ConfigurationValues.LabelStep, testValue)) Then
                ' Digital and custom gauges have no case here, so minimumStep stays 0 and any
                ' value of 0 or more passes.
                Select Case _configurationValues.GaugeType
                    Case ViewPointGauge.GaugeType.Radial : minimumStep = ComputeOptimumMajorTickmarkStepRadial(gauge)
                    Case ViewPointGauge.GaugeType.Horizontal : minimumStep = ComputeOptimumMajorTickmarkStepHorizontal(gauge)
                    Case ViewPointGauge.GaugeType.Vertical : minimumStep = ComputeOptimumMajorTickmarkStepVertical(gauge)
                End Select

                ' The step must be at least a tenth of the computed optimum. Example: an optimum
                ' of 20 gives a floor of 2, so 1.5 is rejected and 2 is accepted. A failed gauge
                ' cast returns Decimal.MaxValue, which makes the floor too large for typical steps
                ' to pass.
                If (testValue >= (minimumStep / 10)) Then
                    UpdateSampleRequested()
                    result = True
                End If
            Else
                ' Non-numeric text is accepted and the sample is refreshed with it.
                UpdateSampleRequested()
                result = True
            End If
        End If

        ' Stored even when False, so CheckLabelsFlowButtons disables Next and Finish.
        ConfigurationValues.LabelStepValid = result
        CheckFlowButtons()

        Return result
    End Function

    ''' <summary>
    ''' WithEvents so _editCustomLabelsView_Closed receives the editor's Closed event.
    ''' </summary>
    Private WithEvents _editCustomLabelsView As EditLabelsViewController

    ''' <summary>
    ''' Fills in a label for each step position, sorts the list, and opens the label editor owned by
    ''' the wizard view; edits return through _editCustomLabelsView_Closed.
    ''' </summary>
    Public Sub ShowEditCustomLabels(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge)
        GenerateCustomLabels(gaugeToEdit)

        ' Sorted here because GenerateCustomLabels appends new labels at the end of the list.
        ConfigurationValues.CustomLabels.Sort()
        _editCustomLabelsView = New EditLabelsViewController(ConfigurationValues.CustomLabels)
        _editCustomLabelsView.Show(_wizard)
    End Sub

    ''' <summary>
    ''' Rebuilds the generated labels. Example: with minimum 0, maximum 100 and step 20, labels
    ''' exist afterwards at 0, 20, 40, 60, 80 and 100.
    ''' </summary>
    Private Sub GenerateCustomLabels(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge)
        ' Removing unedited labels first means a changed step or range leaves no labels at old
        ' positions; renamed ones survive.
        ClearOutDefaultCustomLabels()

        Dim optimumStep As Double = GetOptimumStep(gaugeToEdit)
        ' Decimal.MaxValue is the "no step found" sentinel of the ComputeOptimum helpers, and a
        ' step of 0 would never advance the loop.
        If (optimumStep = Decimal.MaxValue OrElse optimumStep = 0) Then
            Return
        End If

        Dim minimum As Double = GetMinimumValue()
        Dim maximum As Double = GetMaximumValue()

        ' Ordering the bounds keeps the loop running upward even when the maximum is below the
        ' minimum, for example 100 to 0.
        Dim min As Double = Math.Min(minimum, maximum)
        Dim max As Double = Math.Max(minimum, maximum)

        ' Accumulates by floating-point addition, so the last label appears only if the steps add
        ' up to max without exceeding it.
        For value As Double = min To max Step optimumStep
            Dim checkExists As CustomLabel = _configurationValues.CustomLabels.Find(value)
            If (checkExists Is Nothing) Then
                _configurationValues.CustomLabels.Add(New CustomLabel(value, value.ToString))
            Else
                ' A surviving label at a generated position has its display text reset to the
                ' plain number.
                checkExists.DisplayScaleValue = checkExists.ScaleValue.ToString
            End If

        Next
    End Sub

    ''' <summary>
    ''' For auto-select, the minimum comes from the current gauge's main scale; the default 0 stays
    ''' when the gauge type has no case or the cast returns Nothing.
    ''' </summary>
    Private Function GetMinimumValue() As Double
        Dim min As Double = 0
        If (ConfigurationValues.MinValue.Equals(My.Resources.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase)) Then
            Select Case ConfigurationValues.GaugeType
                Case ViewPointGauge.GaugeType.Radial : Dim gauge As ChartFX.WinForms.Gauge.RadialGauge = TryCast(_wizard.GetCurrentGauge(), ChartFX.WinForms.Gauge.RadialGauge) _
                                        : If (gauge IsNot Nothing) Then min = gauge.MainScale.Min
                Case ViewPointGauge.GaugeType.Horizontal, ViewPointGauge.GaugeType.Vertical : Dim gauge As ChartFX.WinForms.Gauge.LinearGauge = TryCast(_wizard.GetCurrentGauge(), ChartFX.WinForms.Gauge.LinearGauge) _
                                        : If (gauge IsNot Nothing) Then min = gauge.MainScale.Min
            End Select
        Else
            min = ConfigurationValues.MinValueActual
        End If

        Return min
    End Function

    ''' <summary>
    ''' Same as GetMinimumValue for the maximum, with a default of 100.
    ''' </summary>
    Private Function GetMaximumValue() As Double
        Dim max As Double = 100
        If (ConfigurationValues.MaxValue.Equals(My.Resources.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase)) Then
            Select Case ConfigurationValues.GaugeType
                Case ViewPointGauge.GaugeType.Radial : Dim gauge As ChartFX.WinForms.Gauge.RadialGauge = TryCast(_wizard.GetCurrentGauge(), ChartFX.WinForms.Gauge.RadialGauge) _
                                        : If (gauge IsNot Nothing) Then max = gauge.MainScale.Max
                Case ViewPointGauge.GaugeType.Horizontal, ViewPointGauge.GaugeType.Vertical : Dim gauge As ChartFX.WinForms.Gauge.LinearGauge = TryCast(_wizard.GetCurrentGauge(), ChartFX.WinForms.Gauge.LinearGauge) _
                                        : If (gauge IsNot Nothing) Then max = gauge.MainScale.Max
            End Select
        Else
            max = ConfigurationValues.MaxValueActual
        End If

        Return max
    End Function

    ''' <summary>
    ''' Removes labels whose display text equals their value's string form, which are the unedited
    ''' ones; the index advances only when nothing is removed, because RemoveAt shifts the next item
    ''' into position i.
    ''' </summary>
    Private Sub ClearOutDefaultCustomLabels()

        Dim i As Integer = 0
        While (i < _configurationValues.CustomLabels.Count)
            Dim customLabelItem As CustomLabel = _configurationValues.CustomLabels(i)
            ' Example: a label at 25 displaying "25" is removed, while one at 25 displaying "Low"
            ' is kept.
            If (customLabelItem.ScaleValue.ToString = customLabelItem.DisplayScaleValue) Then
                _configurationValues.CustomLabels.RemoveAt(i)
            Else
                i = i + 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Uses the gauge's computed optimum when the label step is auto-select or non-numeric,
    ''' otherwise the parsed number.
    ''' </summary>
    Private Function GetOptimumStep(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge) As Double
        'Return Not display for this because we didn't find an "optimum" step
        Dim optimumStep As Double = Double.MaxValue

        ' The auto-select test is kept separate from IsNumeric, so the keyword always selects the
        ' computed step.
        If ((_configurationValues.LabelStep.Equals(My.Resources.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase)) OrElse _
            (Not IsNumeric(_configurationValues.LabelStep))) Then
            Select Case _configurationValues.GaugeType
                Case ViewPointGauge.GaugeType.Radial : optimumStep = ComputeOptimumMajorTickmarkStepRadial(gaugeToEdit)
                Case ViewPointGauge.GaugeType.Horizontal : optimumStep = ComputeOptimumMajorTickmarkStepHorizontal(gaugeToEdit)
                Case ViewPointGauge.GaugeType.Vertical : optimumStep = ComputeOptimumMajorTickmarkStepVertical(gaugeToEdit)
            End Select
        Else
            ' Only reached for text IsNumeric accepted; the parsed value replaces Double.MaxValue.
            Double.TryParse(_configurationValues.LabelStep, optimumStep)
        End If

        Return optimumStep
    End Function

    ''' <summary>
    ''' Returns Decimal.MaxValue when the gauge is not a RadialGauge; GenerateCustomLabels treats
    ''' that as "no step".
    ''' </summary>
    Private Shared Function ComputeOptimumMajorTickmarkStepRadial(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge) As Double
        Dim gauge As ChartFX.WinForms.Gauge.RadialGauge = TryCast(gaugeToEdit, ChartFX.WinForms.Gauge.RadialGauge)
        ' Decimal.MaxValue widens to a Double here, and GenerateCustomLabels compares against the
        ' same constant.
        Dim [step] As Double = Decimal.MaxValue

        If (gauge IsNot Nothing) Then
            [step] = gauge.MainScale.Tickmarks.ComputeOptimumMajorTickmarkStep()
        End If

        Return [step]
    End Function

    Private Shared Function ComputeOptimumMajorTickmarkStepHorizontal(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge) As Double
        ' Casts to HorizontalGauge specifically, so a vertical linear gauge returns the sentinel
        ' from this helper.
        Dim gauge As ChartFX.WinForms.Gauge.LinearGauge = TryCast(gaugeToEdit, ChartFX.WinForms.Gauge.HorizontalGauge)
        Dim [step] As Double = Decimal.MaxValue

        If (gauge IsNot Nothing) Then
            [step] = gauge.MainScale.Tickmarks.ComputeOptimumMajorTickmarkStep()
        End If

        Return [step]
    End Function

    Private Shared Function ComputeOptimumMajorTickmarkStepVertical(ByRef gaugeToEdit As ChartFX.WinForms.Gauge.BaseGauge) As Double
        Dim gauge As ChartFX.WinForms.Gauge.LinearGauge = TryCast(gaugeToEdit, ChartFX.WinForms.Gauge.VerticalGauge)
        Dim [step] As Double = Decimal.MaxValue

        If (gauge IsNot Nothing) Then
            [step] = gauge.MainScale.Tickmarks.ComputeOptimumMajorTickmarkStep()
        End If

        Return [step]
    End Function

    ''' <summary>
    ''' Labels are applied and the sample refreshed only when the editor was not cancelled; the
    ''' editor is disposed either way.
    ''' </summary>
    Private Sub _editCustomLabelsView_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _editCustomLabelsView.Closed
        Dim args As EditLabelsClosedArgs = TryCast(e, EditLabelsClosedArgs)

        If (args IsNot Nothing) Then
            If (Not args.Cancelled) Then
                ' The controller takes the list from the args in place of its own CustomLabels.
                ConfigurationValues.CustomLabels = args.CustomLabels
                _wizard.UpdateSampleGauge()
            End If
        End If

        _editCustomLabelsView.Dispose()
    End Sub

    ''' <summary>
    ''' selectFile is written only when the user confirms with OK; on any other result it keeps the
    ''' caller's value.
    ''' </summary>
    Public Function BrowseImagesSelected(ByRef selectFile As String) As DialogResult
        Dim openDialog As New OpenFileDialog

        openDialog.CheckFileExists = True
        openDialog.CheckPathExists = True
        openDialog.AddExtension = True
        openDialog.Filter = "Image files (*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.ico)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.ico"

        ' Owned by the wizard view, so the dialog stays on top of it.
        Dim result As DialogResult = openDialog.ShowDialog(_wizard)
        If (result = DialogResult.OK) Then
            selectFile = openDialog.FileName
        End If

        openDialog = Nothing

        Return result
    End Function

    ''' <summary>
    ''' Compares with Is, by reference, so only the exact object returned by GetImageColor counts as
    ''' the image choice.
    ''' </summary>
    Public Sub ColorsCustomInsideChanged()
        If (ConfigurationValues.CustomInsideColor Is ColorListWithDefaultAndImage.GetImageColor()) Then
            _wizard.ShowCustomInsideFile()
        Else
            _wizard.HideCustominsideFile()
        End If
    End Sub

    ''' <summary>
    ''' Reads CustomInsideColor, the same setting as the colors step, but toggles the digital step's
    ''' file picker.
    ''' </summary>
    Public Sub DigitalInsideColorChanged()
        If (ConfigurationValues.CustomInsideColor Is ColorListWithDefaultAndImage.GetImageColor()) Then
            _wizard.ShowDigitalInsideFile()
        Else
            _wizard.HideDigitalInsideFile()
        End If
    End Sub

    ''' <summary>
    ''' The cap colour control appears only for radial gauges.
    ''' </summary>
    Private Sub SetupCapColor()
        If (ConfigurationValues Is Nothing) Then
            Return
        End If

        If (ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Radial) Then
            _wizard.ShowCapColor()
        Else
            _wizard.HideCapColor()
        End If
    End Sub

    ''' <summary>
    ''' Guards UpdateSample against re-entry and lets SetWizardStep defer refreshes until its setup
    ''' is done.
    ''' </summary>
    Private _suspendUpdate As Boolean
    ''' <summary>
    ''' Set by every request, cleared only after a refresh finishes, so a request made while
    ''' suspended is applied by the next UpdateSample.
    ''' </summary>
    Private _updateRequested As Boolean

    ''' <summary>
    ''' Marks the sample out of date before any check, so an early exit here still leaves the
    ''' request pending.
    ''' </summary>
    Public Sub UpdateSampleRequested()
        _updateRequested = True

        If (ConfigurationValues Is Nothing) Then
            Exit Sub
        End If

        If (_wizard Is Nothing) Then
            Exit Sub
        End If

        If (_wizard.IsDisposed) Then
            Exit Sub
        End If

        If (_wizard.Disposing) Then
            Exit Sub
        End If

        UpdateSample()
    End Sub

    ''' <summary>
    ''' Applies a pending request once: custom gauges get only the border setting, while every other
    ''' type is rebuilt from the configuration by WizardConfigurationToGaugeTranslator.
    ''' </summary>
    Private Sub UpdateSample()
        If (_suspendUpdate) Then
            Exit Sub
        End If

        ' Set for the duration of the refresh, so UpdateSampleRequested calls raised while the
        ' gauge is being translated do not start a nested update.
        _suspendUpdate = True
        If (_updateRequested) Then
            Select Case ConfigurationValues.GaugeType
                ' No translation for custom gauges; only the border style below is applied.
                Case ViewPointGauge.GaugeType.Custom

                Case Else
                    Dim translator As WizardConfigurationToGaugeTranslator = WizardConfigurationToGaugeTranslator.GetTranslator()

                    _wizard.SuspendLayout()
                    translator.Translate(ConfigurationValues, _wizard.GetCurrentGauge)
                    _wizard.ResumeLayout()
            End Select

            If (ConfigurationValues.ShowExternalBorder) Then
                _wizard.SampleBorder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Else
                _wizard.SampleBorder.BorderStyle = System.Windows.Forms.BorderStyle.None
            End If

            ' Cleared only after a complete refresh, so requests made during the refresh are not
            ' kept.
            _updateRequested = False
        End If
        _suspendUpdate = False
    End Sub

    Public Sub OnShowGaugeReferenceBarChanged()
        SetupShowGaugeReferenceBar()
    End Sub

    ''' <summary>
    ''' Shows the custom labels controls only when the gauge reference bar is on.
    ''' </summary>
    Private Sub SetupShowGaugeReferenceBar()
        If (ConfigurationValues Is Nothing) Then
            Exit Sub
        End If

        If (ConfigurationValues.ShowGaugeReferenceBar) Then
            _wizard.ShowCustomLabels()
        Else
            _wizard.HideCustomLabels()
        End If
    End Sub

    ''' <summary>
    ''' Needle colour applies only to radial gauges.
    ''' </summary>
    Private Sub SetupRangesNeedleColor()
        If (ConfigurationValues Is Nothing) Then
            Exit Sub
        End If

        If (ConfigurationValues.GaugeType = ViewPointGauge.GaugeType.Radial) Then
            _wizard.ShowNeedleColor()
        Else
            _wizard.HideNeedleColor()
        End If
    End Sub
#End Region

#Region "Debug tracking..."
    ''' <summary>
    ''' A list separate from valueRequestedEventList, so sharing the key string does not mix the two
    ''' events.
    ''' </summary>
    Private debugPrintEventList As New System.ComponentModel.EventHandlerList
    Private EVENT_DEBUGPRINT As String = "ValueRequested"

    ''' <summary>
    ''' Raised without waiting, like ValueRequested, so handlers run on a thread-pool thread.
    ''' </summary>
    Public Custom Event DebugPrintRequest As EventHandler(Of DebugPrintEventArgs)
        AddHandler(ByVal value As EventHandler(Of DebugPrintEventArgs))
            debugPrintEventList.AddHandler(EVENT_DEBUGPRINT, value)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of DebugPrintEventArgs))
            debugPrintEventList.RemoveHandler(EVENT_DEBUGPRINT, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As DebugPrintEventArgs)
            Dim handler As EventHandler(Of DebugPrintEventArgs) = TryCast(debugPrintEventList(EVENT_DEBUGPRINT), EventHandler(Of DebugPrintEventArgs))
            If (handler IsNot Nothing) Then
                handler.BeginInvoke(sender, e, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Counts DebugPrint calls only; HandleError messages carry no number.
    ''' </summary>
    Private _messageCount As Integer

    ''' <summary>
    ''' Prefixes the running count. Example: the third call with "ready" sends "3 ready".
    ''' </summary>
    Public Sub DebugPrint(ByVal message As String)
        _messageCount += 1
        RaiseEvent DebugPrintRequest(Me, New DebugPrintEventArgs(String.Format("{0} {1}", _messageCount, message)))
    End Sub

    Public Sub HandleError(ByVal message As String)
        RaiseEvent DebugPrintRequest(Me, New DebugPrintEventArgs(message))
    End Sub

    ''' <summary>
    ''' Sends the exception message and stack trace on separate lines, formatted with the current
    ''' culture.
    ''' </summary>
    Public Sub HandleError(ByVal exception As Exception)
        Me.HandleError(String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0}{1}{2}", exception.Message, vbCrLf, exception.StackTrace))
    End Sub
#End Region

End Class
