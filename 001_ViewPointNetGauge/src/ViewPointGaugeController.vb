' Connects a gauge control to its configuration, its settings wizard and a serialized property
' string. Main, max and min values arrive as strings, possibly from another thread. Each one is
' moved onto the control's thread, stored in a last-value field and checked against the "Invalid"
' marker, then routed by gauge type to the matching gauge object or custom image control. Save and
' load copy the current gauge's properties to and from the control's PropertyString through
' adaptors chosen by gauge type. When the wizard finishes without cancelling, the configuration is
' rebuilt, properties reloaded, the gauge retranslated and the three values pushed again.
Imports System.Globalization
Imports ChartFX.WinForms.Gauge
Imports ViewPointNetGauge.My.Resources

Friend Class ViewPointGaugeController

#Region "Events"
    Public Event DebugPrint(ByVal message As String)
#End Region

#Region "Class Variables"

    ''' <summary>
    ''' The constructor rejects a null control before assigning this field, so later members
    ''' dereference it directly.
    ''' </summary>
    Private _control As ViewPointGauge
    ''' <summary>
    ''' Serializes the properties of the radial, vertical, horizontal and digital gauges; the custom
    ''' image control uses _customImageAdaptor instead.
    ''' </summary>
    Private _adaptor As IPropertyAdaptor(Of BaseGauge)
    ''' <summary>
    ''' Passed to every wizard this controller creates; it stays Nothing unless OwnerForm is set
    ''' first.
    ''' </summary>
    Private _ownerForm As Form

    'Sequel.Data must return "Invalid" when any of these values return an invalid result.
    Private _lastMainValue As String
    ''' <summary>
    ''' Together with _lastMainValue these feed IsInvalid, so one of the three holding "Invalid"
    ''' keeps the gauge invalid until that same value is pushed again with something else.
    ''' </summary>
    Private _lastMaxValue As String
    Private _lastMinValue As String
    ''' <summary>
    ''' Serializes the custom image list of the Custom gauge type during save and load.
    ''' </summary>
    Private _customImageAdaptor As New CustomImagesPropertyAdaptor(Of Double)

#End Region

#Region "Construction and Destruction"
    ''' <summary>
    ''' Creates and instance of ViewPointPNetGaugeController
    ''' </summary>
    ''' <param name="control">The viewpoint gauge that is to be controlled.</param>
    ''' <remarks first="True">
    ''' </remarks>
    Public Sub New(ByRef control As ViewPointGauge)
        If control Is Nothing Then
            ' Throws before any field is set, so a failed construction leaves the passed control
            ' untouched.
            Throw New ArgumentException
        End If
        _control = control
        ' Any configuration the control already held is replaced by a fresh GaugeConfiguration,
        ' which later code casts back to that type.
        _control.Configuration = New GaugeConfiguration
        _adaptor = New BaseGaugePropertyAdaptor
    End Sub
#End Region

#Region "IGaugeComponent Members"

    ''' <summary>
    ''' Only raises DebugPrint and does not throw; each caller rethrows on its own after reporting.
    ''' </summary>
    Public Sub HandleError(ByVal message As String)
        RaiseEvent DebugPrint(message)
    End Sub

    Public Sub HandleError(ByVal exception As Exception)
        ' Joins the message and the stack trace with a line break, then reports the result through
        ' the string overload.
        HandleError(String.Format(CultureInfo.CurrentCulture, "{0}{1}{2}", exception.Message, vbCrLf, exception.StackTrace))
    End Sub

    Public Sub OnCloseControl()
        ' A wizard that was never created or is already hidden is left as it is.
        If WizardVisible Then
            _wizard.Close()
        End If
    End Sub

    ''' <summary>
    ''' Picks the live gauge object from the configuration's GaugeType and writes its serialized
    ''' properties into PropertyString; a gauge type not listed in the Select leaves PropertyString
    ''' unchanged.
    ''' </summary>
    Public Sub OnSaveRequested()
        If _control IsNot Nothing AndAlso _control.Configuration IsNot Nothing Then
            Try
                ' CType throws if the configuration is some other IGaugeConfiguration
                ' implementation; the Catch reports that and rethrows it.
                Select Case (CType(_control.Configuration, GaugeConfiguration).GaugeType)
                    Case ViewPointGauge.GaugeType.Radial
                        ExportGaugeProperties(_control.RadialGauge)
                    Case ViewPointGauge.GaugeType.Vertical
                        ExportGaugeProperties(_control.VerticalGauge)
                    Case ViewPointGauge.GaugeType.Horizontal
                        ExportGaugeProperties(_control.HorizontalGauge)
                    Case ViewPointGauge.GaugeType.Digital
                        ExportGaugeProperties(_control.DigitalGauge)
                    Case ViewPointGauge.GaugeType.Custom
                        ExportCustomImageProperties(_control.CustomImage)
                End Select
            Catch ex As Exception
                HandleError(ex)
                Throw
            End Try
        Else
            HandleError(Resources.ExceptionOnSaveRequestedNull)
            ' A missing control or configuration is reported first, then thrown as
            ' ArgumentNullException with the same resource text.
            Throw New ArgumentNullException(Resources.ExceptionOnSaveRequestedNull)
        End If
    End Sub

    Public Sub OnMainValueKeyChanged()
        If _control IsNot Nothing Then
            ' Unlike the max and min handlers, the main value itself is not touched here; the
            ' event is only forwarded.
            _control.FireMainValueKeyChanged()
        Else
            HandleError("OnMainValueKeyChanged on null _control or _control.Configuration")
            Throw New ArgumentNullException("OnMainValueKeyChanged on null _control or _control.Configuration")
        End If
    End Sub

    ''' <summary>
    ''' When the sender is a configuration, a max key that is the auto-select text or a numeric
    ''' literal is copied straight into the control's MaxValue. Any other key is left for a later
    ''' value push. The event is forwarded in every case, even when the sender is not a
    ''' configuration.
    ''' </summary>
    Public Sub OnMaxValueKeyChanged(ByVal sender As Object)
        Dim mc As IGaugeConfiguration
        mc = TryCast(sender, IGaugeConfiguration)
        If mc IsNot Nothing Then
            Try
                ' Key "AUTO" style matching is case-insensitive, so any casing of the auto-select
                ' resource stores the resource's own spelling; a key "100" stores "100", while a
                ' key that is a data name stores nothing.
                If String.Equals(mc.MaxValueKey, Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    _control.MaxValue = Resources.AutoSelectValue
                ElseIf IsNumeric(mc.MaxValueKey) Then
                    _control.MaxValue = mc.MaxValueKey
                End If
            Catch ex As Exception
                HandleError(ex)
                Throw
            End Try
        End If
        _control.FireMaxValueKeyChanged(sender)
    End Sub

    ''' <summary>
    ''' Mirrors OnMaxValueKeyChanged for the minimum key, with the same auto-select and numeric
    ''' rules and the same unconditional event at the end.
    ''' </summary>
    Public Sub OnMinValueKeyChanged(ByVal sender As Object)
        Dim mc As IGaugeConfiguration
        mc = TryCast(sender, IGaugeConfiguration)
        If mc IsNot Nothing Then
            Try
                If String.Equals(mc.MinValueKey, Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    _control.MinValue = Resources.AutoSelectValue
                ElseIf IsNumeric(mc.MinValueKey) Then
                    _control.MinValue = mc.MinValueKey
                End If
            Catch ex As Exception
                HandleError(ex)
                Throw
            End Try
        End If
        _control.FireMinValueKeyChanged(sender)
    End Sub

    Public Sub OnValueChanged(ByVal newValue As String)
        If newValue Is Nothing Then
            ' A missing main value is shown as zero; max and min fall back to auto-select instead.
            newValue = "0"
        End If
        ' Control.Invoke runs synchronously on the control's thread, so an exception thrown by
        ' SetupMainValue reaches the caller of OnValueChanged.
        If _control.InvokeRequired Then
            _control.Invoke(New SetupMainValueDelegate(AddressOf SetupMainValue), New Object() {newValue})
        Else
            SetupMainValue(newValue)
        End If
    End Sub

    Private Delegate Sub SetupMainValueDelegate(ByVal newValue As String)
    ''' <summary>
    ''' Stores the value before checking validity, so IsInvalid sees the newest main value together
    ''' with the last known min and max.
    ''' </summary>
    Private Sub SetupMainValue(ByVal newValue As String)
        If newValue IsNot Nothing Then
            'Keep a local copy of the property to update so that we can determine validity on the fly.
            _lastMainValue = newValue

            If IsInvalid() Then
                ' While invalid, neither the gauge value nor the label is updated, so they keep
                ' their earlier content.
                _control.SetToInvalid()
            Else
                _control.SetToValid()
                SetupMainValueValid(newValue)
            End If
        Else
            _control.MainValueLabel.Text = ""
        End If
    End Sub

    Private Sub SetupMainValueValid(ByVal newValue As String)
        ' IsNumeric chooses between setting a numeric value and passing the raw text to the gauge.
        If IsNumeric(newValue) Then
            SetupNumericMainValue(newValue)
        Else
            SetupNonnumericMainValue(newValue)
        End If

        ' The label always gets the pushed string, not the parsed double; with no format, "12.50"
        ' is shown as "12.50". With a format, the string is the single argument, formatted through
        ' the provider from MainValueFormatter.GetObject.
        If String.IsNullOrEmpty(_control.Configuration.MainValueLabelFormat) Then
            _control.MainValueLabel.Text = newValue
        Else
            _control.MainValueLabel.Text = String.Format(MainValueFormatter.GetObject, _control.Configuration.MainValueLabelFormat, newValue)
        End If
    End Sub

    ''' <summary>
    ''' IsNumeric accepts more than Double.TryParse, for example VB hex literals such as "&amp;H10",
    ''' so a value that passed IsNumeric can still fail here and throw ArgumentException. TryParse
    ''' uses the current culture.
    ''' </summary>
    Private Sub SetupNumericMainValue(ByVal newValue As String)
        Dim valueOut As Double

        If Double.TryParse(newValue, valueOut) Then
            ' The match is on the type name string: Custom sets the image control's value, Digital
            ' goes to the digital panel, and every other type is treated as a Gauge.
            Select Case (_control.Configuration.GaugeTypeString)
                Case ViewPointGauge.GaugeType.Custom.ToString()
                    _control.CustomImage.Value = valueOut
                Case ViewPointGauge.GaugeType.Digital.ToString()
                    SetupNumericMainValueDigital(valueOut, TryCast(_control.CurrentGauge, DigitalPanel))
                Case Else
                    SetupNumericMainValueGauge(valueOut, TryCast(_control.CurrentGauge, Gauge))
            End Select
        Else
            Throw New ArgumentException(Resources.ExceptionMainValueConvert)
        End If
    End Sub

    Private Sub SetupNumericMainValueGauge(ByVal newValue As Double, ByRef currentGauge As Gauge)
        ' TryCast gives Nothing when the current gauge is not of the expected class, which ends
        ' here as an ArgumentException.
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set main value on gauge.")
        End If
        Try
            ' A setter failure is reported through DebugPrint before being rethrown to the caller.
            currentGauge.MainValue = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub
    Private Sub SetupNumericMainValueDigital(ByVal newValue As Double, ByRef currentGauge As DigitalPanel)
        ' Same guard as the Gauge version, for a current gauge that is not a DigitalPanel.
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set main value on gauge.")
        End If
        Try
            currentGauge.Value = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric text is rejected for custom images, shown as text on the digital panel, and
    ''' handed as text to any other gauge, which may accept or throw.
    ''' </summary>
    Private Sub SetupNonnumericMainValue(ByVal newValue As String)
        Select Case (_control.Configuration.GaugeTypeString)
            Case ViewPointGauge.GaugeType.Custom.ToString()
                ' Custom images only take numeric values, so text here always fails.
                Throw New ArgumentException(Resources.ExceptionMainValueNotNumeric)
            Case ViewPointGauge.GaugeType.Digital.ToString()
                SetupNonNumericMainValueDigital(newValue, TryCast(_control.CurrentGauge, DigitalPanel))
            Case Else
                SetupNonnumericMainValueGauge(newValue, TryCast(_control.CurrentGauge, Gauge))
        End Select
    End Sub

    Private Sub SetupNonnumericMainValueGauge(ByVal newValue As String, ByRef currentGauge As Gauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to determine current gauge.")
        End If
        Try
            ' The string is assigned as is; whether the gauge accepts text is left to the gauge,
            ' and any failure is reported and rethrown.
            currentGauge.MainValue = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupNonNumericMainValueDigital(ByVal newValue As String, ByRef currentGauge As DigitalPanel)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to determine current gauge.")
        End If
        Try
            currentGauge.Value = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Public Sub OnMaxValueChanged(ByVal newValue As String)
        If newValue Is Nothing Then
            ' A missing maximum becomes the auto-select text, which resets the scale maximum
            ' unless a numeric max key overrides it.
            newValue = Resources.AutoSelectValue
        End If
        ' Marshalled the same way as the main value, so exceptions reach the caller.
        If _control.InvokeRequired Then
            _control.Invoke(New SetupMaxValueDelegate(AddressOf SetupMaxValue), New Object() {newValue})
        Else
            SetupMaxValue(newValue)
        End If
    End Sub

    Private Delegate Sub SetupMaxValueDelegate(ByVal newValue As String)
    Private Sub SetupMaxValue(ByVal newValue As String)
        If newValue <> Nothing Then
            'Keep a local copy of the property to update so that we can determine validity on the fly.
            _lastMaxValue = newValue
            If IsInvalid() Then
                _control.SetToInvalid()
            Else
                _control.SetToValid()
                SetupMaxValueValid(newValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The configured key takes precedence over the pushed value. For a key "50" with a push of
    ''' "80", the max becomes 50. For a key naming a data source with a push of "80", it becomes 80.
    ''' For that key with a push of "abc", nothing changes.
    ''' </summary>
    Private Sub SetupMaxValueValid(ByVal newValue As String)
        Dim maxValueKey As String = _control.Configuration.MaxValueKey
        ' A missing key is treated the same as auto-select.
        If maxValueKey Is Nothing OrElse maxValueKey.Equals(Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            'This configuration demands an autoselect of the property, ignore the pushed value for this situation.
            SetupNonnumericMaxValue(Resources.AutoSelectValue)
        Else
            If IsNumeric(maxValueKey) Then
                SetupNumericMaxValue(maxValueKey)
            Else
                If IsNumeric(newValue) Then
                    SetupNumericMaxValue(newValue)
                Else
                    SetupNonnumericMaxValue(newValue)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only radial and linear gauges have their scale maximum set; Digital and Custom types fall
    ''' through the Select unchanged.
    ''' </summary>
    Private Sub SetupNumericMaxValue(ByVal newValue As String)
        Dim valueOut As Double

        If Double.TryParse(newValue, valueOut) Then
            Select Case (_control.Configuration.GaugeTypeString)
                Case ViewPointGauge.GaugeType.Radial.ToString()
                    SetupNumericMaxValueRadialGauge(valueOut, TryCast(_control.CurrentGauge, RadialGauge))
                ' Horizontal and vertical gauges are both handled as LinearGauge.
                Case ViewPointGauge.GaugeType.Horizontal.ToString(), ViewPointGauge.GaugeType.Vertical.ToString()
                    SetupNumericMaxValueLinearGauge(valueOut, TryCast(_control.CurrentGauge, LinearGauge))
            End Select
        Else
            ' Reached when IsNumeric accepted a string that Double.TryParse rejects.
            Throw New ArgumentException("Unable to convert maximum value to a number.")
        End If

    End Sub

    Private Sub SetupNumericMaxValueRadialGauge(ByVal newValue As Double, ByRef currentGauge As RadialGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set max value on gauge.")
        End If
        Try
            ' Assigns the radial gauge's main scale maximum; a failure is reported and rethrown.
            currentGauge.MainScale.Max = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupNumericMaxValueLinearGauge(ByVal newValue As Double, ByRef currentGauge As LinearGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set max value on gauge.")
        End If
        Try
            ' Linear counterpart of the radial setter, used for both horizontal and vertical
            ' gauges.
            currentGauge.MainScale.Max = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupNonnumericMaxValue(ByVal newValue As String)
        ' Only the auto-select text acts here; any other non-numeric maximum is dropped without
        ' error.
        If newValue.Equals(Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            Select Case (_control.Configuration.GaugeTypeString)
                Case ViewPointGauge.GaugeType.Radial.ToString()
                    SetupAutoMaxValueRadialGauge(TryCast(_control.CurrentGauge, RadialGauge))
                Case ViewPointGauge.GaugeType.Horizontal.ToString(), ViewPointGauge.GaugeType.Vertical.ToString()
                    SetupAutoMaxValueLinearGauge(TryCast(_control.CurrentGauge, LinearGauge))
            End Select
        End If
    End Sub

    Private Sub SetupAutoMaxValueRadialGauge(ByRef currentGauge As RadialGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set max value on gauge.")
        End If
        Try
            ' ResetMax clears the explicit maximum set by SetupNumericMaxValue.
            currentGauge.MainScale.ResetMax()
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupAutoMaxValueLinearGauge(ByRef currentGauge As LinearGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set max value on gauge.")
        End If
        Try
            ' Linear counterpart of the radial reset.
            currentGauge.MainScale.ResetMax()
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Public Sub OnMinValueChanged(ByVal newValue As String)
        If newValue Is Nothing Then
            ' A missing minimum becomes the auto-select text, the same fallback as the maximum.
            newValue = Resources.AutoSelectValue
        End If
        If _control.InvokeRequired Then
            _control.Invoke(New SetupMinValueDelegate(AddressOf SetupMinValue), New Object() {newValue})
        Else
            SetupMinValue(newValue)
        End If
    End Sub
    Private Delegate Sub SetupMinValueDelegate(ByVal newValue As String)
    Private Sub SetupMinValue(ByVal newValue As String)
        If newValue <> Nothing Then
            'Keep a local copy of the property to update so that we can determine validity on the fly.
            _lastMinValue = newValue
            If IsInvalid() Then
                _control.SetToInvalid()
            Else
                _control.SetToValid()
                SetupMinValueValid(newValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same precedence as the maximum: an auto-select key, or no key at all, resets the scale
    ''' and ignores the pushed value.
    ''' </summary>
    Private Sub SetupMinValueValid(ByVal newValue As String)
        Dim minValueKey As String = _control.Configuration.MinValueKey
        ' With a key "0" and a push of "-5", the scale minimum becomes 0, because a numeric key
        ' wins over the pushed value.
        If minValueKey Is Nothing OrElse minValueKey.Equals(Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            'This configuration demands an autoselect of the property, ignore the pushed value for this situation.
            SetupNonnumericMinValue(Resources.AutoSelectValue)
        Else
            If IsNumeric(minValueKey) Then
                SetupNumericMinValue(minValueKey)
            Else
                If IsNumeric(newValue) Then
                    SetupNumericMinValue(newValue)
                Else
                    SetupNonnumericMinValue(newValue)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' As with the maximum, only radial and linear gauges get a scale minimum; other types are left
    ''' unchanged.
    ''' </summary>
    Private Sub SetupNumericMinValue(ByVal newValue As String)
        Dim valueOut As Double

        If Double.TryParse(newValue, valueOut) Then
            Select Case (_control.Configuration.GaugeTypeString)
                Case ViewPointGauge.GaugeType.Radial.ToString()
                    SetupNumericMinValueRadialGauge(valueOut, TryCast(_control.CurrentGauge, RadialGauge))
                Case ViewPointGauge.GaugeType.Horizontal.ToString(), ViewPointGauge.GaugeType.Vertical.ToString()
                    SetupNumericMinValueLinearGauge(valueOut, TryCast(_control.CurrentGauge, LinearGauge))
            End Select
        Else
            ' Reached when IsNumeric accepted a string that Double.TryParse rejects.
            Throw New ArgumentException("Unable to convert the min value into a number.")
        End If
    End Sub

    Private Sub SetupNumericMinValueRadialGauge(ByVal newValue As Double, ByRef currentGauge As RadialGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set min value on gauge.")
        End If
        Try
            ' Assigns the radial gauge's main scale minimum; a failure is reported and rethrown.
            currentGauge.MainScale.Min = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupNumericMinValueLinearGauge(ByVal newValue As Double, ByRef currentGauge As LinearGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set min value on gauge.")
        End If
        Try
            ' Linear counterpart of the radial setter.
            currentGauge.MainScale.Min = newValue
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupNonnumericMinValue(ByVal newValue As String)
        ' Any other non-numeric minimum is ignored without error.
        If newValue.Equals(Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            Select Case (_control.Configuration.GaugeTypeString)
                Case ViewPointGauge.GaugeType.Radial.ToString()
                    SetupAutoMinValueRadialGauge(TryCast(_control.CurrentGauge, RadialGauge))
                Case ViewPointGauge.GaugeType.Horizontal.ToString(), ViewPointGauge.GaugeType.Vertical.ToString()
                    SetupAutoMinValueLinearGauge(TryCast(_control.CurrentGauge, LinearGauge))
            End Select
        End If
    End Sub

    Private Sub SetupAutoMinValueRadialGauge(ByRef currentGauge As RadialGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set min value on gauge.")
        End If
        Try
            ' ResetMin clears the explicit minimum set by SetupNumericMinValue.
            currentGauge.MainScale.ResetMin()
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetupAutoMinValueLinearGauge(ByRef currentGauge As LinearGauge)
        If currentGauge Is Nothing Then
            Throw New ArgumentException("Unable to set min value on gauge.")
        End If
        Try
            ' Linear counterpart of the radial reset.
            currentGauge.MainScale.ResetMin()
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The comparison ignores case, and a field still Nothing never matches. With main "12", min
    ''' "invalid" and max never pushed, the result is True.
    ''' </summary>
    Private Function IsInvalid() As Boolean
        If String.Equals(_lastMainValue, "Invalid", StringComparison.InvariantCultureIgnoreCase) OrElse _
           String.Equals(_lastMinValue, "Invalid", StringComparison.InvariantCultureIgnoreCase) OrElse _
           String.Equals(_lastMaxValue, "Invalid", StringComparison.InvariantCultureIgnoreCase) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ExportGaugeProperties(ByVal currentGauge As BaseGauge)
        ' Overwrites PropertyString with the adaptor's string for the given gauge.
        _control.PropertyString = _adaptor.PropertyToString(currentGauge)
    End Sub

    Private Sub ExportCustomImageProperties(ByVal currentImages As CustomImageDoubleControl)
        ' Serializes only the image list of the custom control, not the control itself.
        _control.PropertyString = _customImageAdaptor.PropertyToString(currentImages.CustomImages)
    End Sub

    ''' <summary>
    ''' Reverse of OnSaveRequested: reads PropertyString into the existing gauge object chosen by
    ''' GaugeType.
    ''' </summary>
    Public Sub OnLoadRequested()
        Dim mc As GaugeConfiguration
        mc = TryCast(_control.Configuration, GaugeConfiguration)
        ' TryCast makes a configuration of another type fall to the Else branch, which throws
        ' ArgumentException here where save throws ArgumentNullException.
        If mc IsNot Nothing Then
            Try
                Select Case (mc.GaugeType)
                    Case ViewPointGauge.GaugeType.Radial
                        ImportGaugeProperties(_control.RadialGauge)
                    Case ViewPointGauge.GaugeType.Vertical
                        ImportGaugeProperties(_control.VerticalGauge)
                    Case ViewPointGauge.GaugeType.Horizontal
                        ImportGaugeProperties(_control.HorizontalGauge)
                    Case ViewPointGauge.GaugeType.Digital
                        ImportGaugeProperties(_control.DigitalGauge)
                    Case ViewPointGauge.GaugeType.Custom
                        ImportCustomImageProperties()
                End Select
            Catch ex As Exception
                HandleError(ex)
                Throw
            End Try
        Else
            HandleError(Resources.ExceptionOnLoadRequestedNull)
            Throw New ArgumentException(Resources.ExceptionOnLoadRequestedNull)
        End If
    End Sub

    Private Sub ImportGaugeProperties(ByRef currentGauge As BaseGauge)
        ' The adaptor fills the passed gauge in place from the stored string.
        _adaptor.StringToClass(_control.PropertyString, currentGauge)
    End Sub

    Private Sub ImportCustomImageProperties()
        ' Loads the list into the custom control's existing CustomImages.
        _customImageAdaptor.StringToClass(_control.PropertyString, _control.CustomImage.CustomImages)
    End Sub

    Public Sub OnInitialize()
        ' Initialization and property changes both just reapply the whole configuration to the
        ' control.
        TranslateConfigurationToGauge()
    End Sub

    Public Sub OnPropertyChanged()
        TranslateConfigurationToGauge()
    End Sub

    Private Sub TranslateConfigurationToGauge()
        Dim config As GaugeConfiguration
        config = TryCast(_control.Configuration, GaugeConfiguration)
        If config IsNot Nothing Then
            ' GetTranslator supplies the translator that copies the configuration's settings onto
            ' the control.
            ConfigurationToViewPointGaugeTranslator.GetTranslator.Translate(config, _control)
        Else
            ' Unlike save and load, this failure is thrown without being reported through
            ' DebugPrint.
            Throw New InvalidCastException(Resources.ExceptionInvalidConfigToGaugeConfig)
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whichever wizard is assigned here; only
    ''' one wizard is tracked at a time.
    ''' </summary>
    Private WithEvents _wizard As WizardViewController

    Public Sub OnShowWizard()
        ' A visible wizard blocks a new one, so the call does nothing; a hidden one is replaced by
        ' a fresh instance built from the current configuration.
        If _wizard Is Nothing OrElse _wizard.IsWizardVisible = False Then
            _wizard = New WizardViewController(_control.Configuration, _ownerForm)
            _wizard.Show(WizardType.Wizard)
        End If
    End Sub

    Public Sub OnShowProperties()
        ' Shares the _wizard field with OnShowWizard, so the wizard and properties views are never
        ' open together from one controller.
        If _wizard Is Nothing OrElse _wizard.IsWizardVisible = False Then
            _wizard = New WizardViewController(_control.Configuration, _ownerForm)
            _wizard.Show(WizardType.Properties)
        End If
    End Sub

    Public Sub OnUpdateSelected(ByVal newVal As String)
        ' A selection sent while no wizard is showing is dropped.
        If _wizard IsNot Nothing AndAlso _wizard.IsWizardVisible = True Then
            _wizard.UpdateSelection(newVal)
        End If
    End Sub

    Public Property OwnerForm() As Form
        Get
            Return _ownerForm
        End Get
        Set(ByVal value As Form)
            ' Only wizards created after this assignment receive the new owner.
            _ownerForm = value
        End Set
    End Property

    Public ReadOnly Property WizardVisible() As Boolean
        Get
            ' False when no wizard exists yet or the last one is hidden.
            If _wizard IsNot Nothing AndAlso _wizard.IsWizardVisible Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region "Wizard Event Handlers"
    Private Sub _wizard_DebugPrint(ByVal sender As Object, ByVal message As DebugPrintEventArgs) Handles _wizard.DebugPrintRequest
        ' Messages from the wizard go out through the same DebugPrint event as this controller's
        ' own errors.
        HandleError(message.Message)
    End Sub

    Private Sub _wizard_ValueRequested(ByVal sender As Object, ByVal e As ValueRequestedEventArgs) _
        Handles _wizard.ValueRequested
        ' The request is passed to the control's OnRequestValue on the control's thread.
        If _control.InvokeRequired Then
            _control.Invoke(New FireOnValueRequested(AddressOf InnerOnValueRequested), New Object() {sender, e})
        Else
            InnerOnValueRequested(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Used to marshal wizard value requests through Control.Invoke.
    ''' </summary>
    Public Delegate Sub FireOnValueRequested(ByVal sender As Object, ByVal e As ValueRequestedEventArgs)

    Private Sub InnerOnValueRequested(ByVal sender As Object, ByVal e As ValueRequestedEventArgs)
        _control.OnRequestValue(e)
    End Sub

    ''' <summary>
    ''' The wizard gets the result first, for its own preview. The control's value is replaced only
    ''' when the requested key is still the control's current key, so a lookup for a different key
    ''' never overwrites the live reading. An invalid result reaches the control as "Invalid", which
    ''' shows it invalid.
    ''' </summary>
    Public Sub OnRequestValueResults(ByVal keytype As ValueRequestedKeyType, ByVal value As Double, _
                                     ByVal valueKey As String, ByVal cancel As Boolean)
        ' Checks isDisposed before IsWizardVisible, so a disposed wizard is not queried; a hidden
        ' or disposed wizard simply misses the result.
        If _wizard IsNot Nothing AndAlso Not _wizard.isDisposed AndAlso _wizard.IsWizardVisible Then
            _wizard.RequestResults(keytype, valueKey, cancel, value)
        End If
        'Update with the components value... the element can watch for its own value to spin.
        Select Case keytype
            Case ValueRequestedKeyType.MainValue
                'Sequel.Data/Plant Edge expect that this property is returning requested values.
                If valueKey = _control.MainValueKey Then
                    _control.MainValue = If(cancel, "Invalid", value.ToString)
                End If
            Case ValueRequestedKeyType.MaxValue
                'Sequel.Data/Plant Edge expect that this property is returning requested values.
                If valueKey = _control.MaxValueKey Then
                    _control.MaxValue = If(cancel, "Invalid", value.ToString)
                End If
            Case ValueRequestedKeyType.MinValue
                'Sequel.Data/Plant Edge expect that this property is returning requested values.
                If valueKey = _control.MinValueKey Then
                    _control.MinValue = If(cancel, "Invalid", value.ToString)
                End If
        End Select
    End Sub

    Private Sub _wizard_WizardFinished(ByVal sender As Object, ByVal e As WizardFinishedEventArgs) _
        Handles _wizard.WizardFinished
        ' The wizard may raise this from another thread, so the work is marshalled onto the
        ' control's thread.
        If _control.InvokeRequired Then
            _control.Invoke(New FireOnWizardFinished(AddressOf InnerOnWizardFinished), New Object() {sender, e})
        Else
            InnerOnWizardFinished(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Used to marshal the wizard's finish event through Control.Invoke.
    ''' </summary>
    Public Delegate Sub FireOnWizardFinished(ByVal sender As Object, ByVal e As WizardFinishedEventArgs)

    ''' <summary>
    ''' The order matters. The configuration is updated first, so OnLoadRequested picks the new
    ''' gauge type. The translation then applies the settings, and the three values are pushed again
    ''' so the chosen gauge shows the current reading and scale limits.
    ''' </summary>
    Private Sub InnerOnWizardFinished(ByVal sender As Object, ByVal e As WizardFinishedEventArgs)
        Try
            If e.Cancelled = False Then
                WizardFinishedToConfigurationTranslator.GetTranslator().Translate(e, _control.Configuration)
                OnLoadRequested()
                TranslateConfigurationToGauge()
                OnValueChanged(_control.MainValue)
                OnMaxValueChanged(_control.MaxValue)
                OnMinValueChanged(_control.MinValue)
            End If

            ' Fires whether or not the wizard was cancelled, so listeners see every finish.
            _control.FireWizardFinished(sender, e)
        Catch ex As Exception
            HandleError(ex)
            Throw
        End Try
    End Sub

#End Region

End Class
