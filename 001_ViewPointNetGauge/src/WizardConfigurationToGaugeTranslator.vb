' Copies the settings gathered in a wizard configuration onto a gauge control from the gauge
' library. Translate is the single entry point. It runs fixed steps in order: background, value
' format, indicator, images, scale and tick marks, and finally digital-panel settings. Each step
' type-checks the gauge with TryCast and does nothing if the gauge is not the expected kind. The
' scale step dispatches on GaugeType to a radial, horizontal or vertical routine, each of which
' then sets its own border. The shared singleton instance keeps the configuration being translated
' in a field, because the style-matching predicates passed to Array.Exists take only a style and
' read the wanted style name from that field.
Imports ChartFX.WinForms.Gauge
Imports System.Runtime.InteropServices

''' <summary>
''' This class translates the wizard configuration to the gauge.
''' </summary>
<ComVisibleAttribute(False)>
Friend Class WizardConfigurationToGaugeTranslator
    Implements ITranslator(Of WizardConfiguration, BaseGauge)

    ''' <summary>
    ''' Lazily created single instance returned by GetTranslator; the constructor is private, so
    ''' this accessor is the only way to get a translator.
    ''' </summary>
    Private Shared _translator As WizardConfigurationToGaugeTranslator
    ''' <summary>
    ''' Configuration of the Translate call in progress, read by the Find*Style predicates. It keeps
    ''' its value after Translate returns and is replaced by the next call.
    ''' </summary>
    Private _configuration As WizardConfiguration

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetTranslator() As WizardConfigurationToGaugeTranslator
        If _translator Is Nothing Then
            _translator = New WizardConfigurationToGaugeTranslator()
        End If
        Return _translator
    End Function

    ''' <summary>
    ''' Does nothing unless both arguments are non-null. The steps run in a fixed order:
    ''' SetTickMarks writes MainValue and the scale, and the digital step then writes the panel's
    ''' own Value and format. The tick-mark and image steps also write back into the configuration.
    ''' </summary>
    Public Sub Translate(ByVal configuration As WizardConfiguration, ByVal gauge As BaseGauge) Implements ITranslator(Of WizardConfiguration, BaseGauge).Translate
        If configuration IsNot Nothing AndAlso gauge IsNot Nothing Then
            ' Must be set before SetTickMarks and SetDigitalProperties, because their border and
            ' style lookups run the Find*Style predicates, which compare against this field.
            _configuration = configuration
            'set background color
            SetBackgroundColor(configuration, gauge)

            'Set the main format
            SetMainFormat(configuration, gauge)

            'Set the main indicator
            SetMainIndicator(configuration, gauge)

            'Set the images
            SetImages(configuration, gauge)

            'Set up the tick marks
            SetTickMarks(configuration, gauge)

            'Set up the Digital Gauge object
            If configuration.GaugeType = ViewPointGauge.GaugeType.Digital Then
                ' Only reached for the Digital gauge type. For any other type the panel-specific
                ' value, style, padding and segment settings are left untouched.
                SetDigitalProperties(configuration, gauge)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A null BackgroundColor leaves the gauge's current back color in place rather than resetting
    ''' it.
    ''' </summary>
    Private Shared Sub SetBackgroundColor(ByVal configuration As WizardConfiguration, ByVal gauge As BaseGauge)
        If configuration.BackgroundColor IsNot Nothing Then
            gauge.BackColor = configuration.BackgroundColor.Color
        End If
    End Sub

    ''' <summary>
    ''' Chooses a format routine by comparing MainValueFormat with three resource strings. A null
    ''' value or one that matches none of them leaves the indicator format unchanged.
    ''' </summary>
    Private Shared Sub SetMainFormat(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        If configuration.MainValueFormat IsNot Nothing Then
            Select Case configuration.MainValueFormat
                Case My.Resources.MainFormatDefault
                    SetupDefaultMainFormat(configuration, gauge)
                Case My.Resources.MainFormatCurrency
                    SetupCurrencyMainFormat(configuration, gauge)
                Case My.Resources.MainFormatCustom
                    SetupCustomMainFormat(configuration, gauge)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the default format type and a decimal count taken from the configuration. If Decimals
    ''' is null, the Equals call throws, so callers must supply a string.
    ''' </summary>
    Private Shared Sub SetupDefaultMainFormat(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim chartGauge As Gauge = TryCast(gauge, Gauge)
        If chartGauge IsNot Nothing Then
            With chartGauge.MainIndicator.Format
                .FormatType = ValueFormatType.[Default]
                ' "Auto" (matched case-insensitively against the resource value) and non-numeric
                ' text both fall through to -1. Numeric text is converted with CType, which
                ' rounds, so "2.6" gives 3.
                If Not configuration.Decimals.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) AndAlso IsNumeric(configuration.Decimals) Then
                    Dim decimals As Integer = CType(configuration.Decimals, Integer)
                    ' Only the upper bound is clamped: "150" becomes 99, while a negative number
                    ' such as "-3" passes through unchanged.
                    If decimals > 99 Then
                        decimals = 99
                    End If
                    .Decimals = decimals
                Else
                    'set decimals back to its default state
                    .Decimals = -1
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same decimal handling as the default format, including the 99 cap and the -1 fallback, but
    ''' the format type is set to currency.
    ''' </summary>
    Private Shared Sub SetupCurrencyMainFormat(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim chartGauge As Gauge = TryCast(gauge, Gauge)
        If chartGauge IsNot Nothing Then
            With chartGauge.MainIndicator.Format
                .FormatType = ValueFormatType.Currency
                If Not configuration.Decimals.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) AndAlso IsNumeric(configuration.Decimals) Then
                    Dim decimals As Integer = CType(configuration.Decimals, Integer)
                    If decimals > 99 Then
                        decimals = 99
                    End If
                    .Decimals = decimals
                Else
                    'set decimals back to its default state
                    .Decimals = -1
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Switches the indicator to mask formatting and hands over the configuration's mask string
    ''' as-is. Decimals is not consulted on this path.
    ''' </summary>
    Private Shared Sub SetupCustomMainFormat(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim chartGauge As Gauge = TryCast(gauge, Gauge)
        If chartGauge IsNot Nothing Then
            With chartGauge.MainIndicator.Format
                .FormatType = ValueFormatType.Mask
                .FormatCustom = configuration.CustomMask
            End With
        End If
    End Sub

    ''' <summary>
    ''' A GaugeType other than the three cases listed skips the scale and border setup entirely, so
    ''' the digital type reaches only SetDigitalProperties.
    ''' </summary>
    Private Sub SetTickMarks(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Select Case configuration.GaugeType
            Case ViewPointGauge.GaugeType.Radial
                SetTickMarksRadial(configuration, gauge)

            Case ViewPointGauge.GaugeType.Horizontal
                'setup horizontal gauge
                SetTickMarksHorizontal(configuration, gauge)


            Case ViewPointGauge.GaugeType.Vertical
                SetTickMarksVertical(configuration, gauge)
        End Select
    End Sub

    ''' <summary>
    ''' The radial, horizontal and vertical routines share the same scale logic. They apply the main
    ''' value and min/max, then visibility, label step, custom labels and colour sections, and
    ''' finally the border.
    ''' </summary>
    Private Sub SetTickMarksRadial(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim radialGauge As RadialGauge = TryCast(gauge, RadialGauge)
        If radialGauge IsNot Nothing Then
            'set up the scale object
            radialGauge.MainValue = configuration.MainValueActual
            With radialGauge.MainScale
                ' The "auto" text resets Max to the library default. Any other text uses the
                ' already converted MaxValueActual, so MaxValue itself must not be null.
                If configuration.MaxValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMax()
                Else
                    .Max = configuration.MaxValueActual
                End If

                If configuration.MinValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMin()
                Else
                    .Min = configuration.MinValueActual
                End If

                ' One flag drives both the reference bar and the tick marks, so they are always
                ' shown or hidden together.
                .Bar.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Major.Label.Visible = configuration.ShowLabels
                ' Both end labels are turned on here first. They are turned off below only when a
                ' custom label step is accepted.
                .MaxAlwaysDisplayed = True
                .MinAlwaysDisplayed = True

                Dim optimumMajorTickmarkStep As Double

                ' A custom step is accepted only if it is at least a tenth of the library's
                ' computed optimum step. For example, with an optimum of 20 the threshold is 2, so
                ' "5" is used and "1" falls back to -1. Non-numeric text also gives -1.
                If Not IsNumeric(configuration.LabelStep) Then
                    .Tickmarks.Major.Step = -1
                Else
                    Dim labelstep As Double
                    If Double.TryParse(configuration.LabelStep, labelstep) Then
                        'do not show min and max labels if the major ticks per major tick is used by the user.
                        optimumMajorTickmarkStep = .Tickmarks.ComputeOptimumMajorTickmarkStep()
                        If labelstep >= (optimumMajorTickmarkStep / 10.0) Then
                            .MaxAlwaysDisplayed = False
                            .MinAlwaysDisplayed = False
                            .Tickmarks.Major.Step = labelstep
                        Else
                            .Tickmarks.Major.Step = -1
                        End If
                    Else
                        .Tickmarks.Major.Step = -1
                    End If
                End If

                ' Writes into the configuration rather than the gauge, copying the colour of the
                ' scale's major labels back so the caller can read it after translation.
                configuration.ShowMainValueColor = .Tickmarks.Major.Label.Color

                ' Clearing first means labels removed in the wizard disappear. If two entries
                ' share a ScaleValue, the later one overwrites the earlier one.
                .CustomLabels.Clear()
                For Each iCld As CustomLabel In configuration.CustomLabels
                    .CustomLabels(iCld.ScaleValue) = iCld.CustomLabel
                Next

                ' The sections are rebuilt from scratch, one per RangeColor in list order. Add
                ' returns the index of the new section, which is then fetched and filled with the
                ' range's bounds and colour.
                With .Sections
                    .Clear()
                    For Each iRng As RangeColor In configuration.RangeColors
                        Dim index As Integer = .Add(New Section())
                        Dim sec As Section = .Item(index)
                        sec.Max = iRng.HighValue
                        sec.Min = iRng.LowValue
                        sec.Color = iRng.Color
                    Next
                End With

                ' Colour options use three states: null leaves the current value, the default
                ' display name resets it, and any other name applies the chosen colour.
                If configuration.CustomCapColor IsNot Nothing Then
                    If configuration.CustomCapColor.DisplayName <> My.Resources.DefaultColorName Then
                        .Cap.Color = configuration.CustomCapColor.Color
                    Else
                        .Cap.ResetColor()
                    End If
                End If

                SetBorderRadial(configuration, radialGauge)

            End With
        End If
    End Sub

    ''' <summary>
    ''' The style is applied only when GaugeStyle names one of the built-in radial border styles.
    ''' The match is made through FindRadialGaugeStyle and the _configuration field, and an unknown
    ''' name keeps the current style.
    ''' </summary>
    Private Sub SetBorderRadial(ByRef configuration As WizardConfiguration, ByVal radialGauge As RadialGauge)
        With radialGauge.Border
            If configuration.GaugeStyle IsNot Nothing Then
                ' Array.Exists calls the predicate on each built-in style until one name matches
                ' GaugeStyle, ignoring case in the current culture.
                If Array.Exists(Of RadialBorderStyle)(RadialBorderStyle.GetBuiltInStyles(), AddressOf FindRadialGaugeStyle) Then
                    .Style = CType(configuration.GaugeStyle, RadialBorderStyle)
                End If
            End If

            ' Border colour and inside colour follow the same three-state rule as the cap colour.
            If configuration.CustomBorderColor IsNot Nothing Then
                If configuration.CustomBorderColor.DisplayName <> My.Resources.DefaultColorName Then
                    .Color = configuration.CustomBorderColor.Color
                Else
                    .ResetColor()
                End If
            End If

            If configuration.CustomInsideColor IsNot Nothing Then
                If configuration.CustomInsideColor.DisplayName <> My.Resources.DefaultColorName Then
                    .InsideColor = configuration.CustomInsideColor.Color
                Else
                    .ResetInsideColor()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Used only as an Array.Exists predicate, because Array.Exists passes just the style. It
    ''' returns True when the style's name equals _configuration.GaugeStyle, ignoring case. The two
    ''' sibling predicates do the same for linear border and digital character styles.
    ''' </summary>
    Private Function FindRadialGaugeStyle(ByVal selectStyle As RadialBorderStyle) As Boolean
        If [String].Compare(selectStyle.Name, _configuration.GaugeStyle, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function FindLinearGaugeStyle(ByVal selectStyle As LinearBorderStyle) As Boolean
        If [String].Compare(selectStyle.Name, _configuration.GaugeStyle, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function FindDigitalCharacterStyle(ByVal selectStyle As DigitalCharacterStyle) As Boolean
        If [String].Compare(selectStyle.Name, _configuration.GaugeStyle, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same flow as the radial routine, applied to the main scale of a horizontal gauge. The
    ''' differences are the large-range label format and the fact that the border is set after the
    ''' scale block.
    ''' </summary>
    Private Sub SetTickMarksHorizontal(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim horizontalGauge As HorizontalGauge = TryCast(gauge, HorizontalGauge)
        If horizontalGauge IsNot Nothing Then
            horizontalGauge.MainValue = configuration.MainValueActual

            With horizontalGauge.MainScale
                If configuration.MaxValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMax()
                Else
                    .Max = configuration.MaxValueActual
                    ' This false is set only for an explicit max, and the unconditional True
                    ' assignment further down replaces it.
                    .MaxAlwaysDisplayed = False
                End If

                If configuration.MinValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMin()
                Else
                    .Min = configuration.MinValueActual
                    .MinAlwaysDisplayed = False
                End If

                ' Reads Min and Max back from the scale after any reset, so the library defaults
                ' count too. If either end reaches one billion in size, for example a Max of 2e9,
                ' labels use the G format with one decimal; otherwise they use the default format.
                If .Min <= -1000000000 OrElse .Max >= 1000000000 Then
                    .Tickmarks.Format.FormatType = ValueFormatType.G
                    .Tickmarks.Format.Decimals = 1
                Else
                    .Tickmarks.Format.FormatType = ValueFormatType.[Default]
                End If
                .Bar.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Major.Label.Visible = configuration.ShowLabels
                ' Both end labels are forced on here, and only an accepted custom label step turns
                ' them off again.
                .MaxAlwaysDisplayed = True
                .MinAlwaysDisplayed = True

                Dim optimumMajorTickmarkStep As Double
                If Not IsNumeric(configuration.LabelStep) Then
                    .Tickmarks.Major.Step = -1
                Else
                    Dim labelstep As Double
                    If Double.TryParse(configuration.LabelStep, labelstep) Then
                        'do not show min and max labels if the major ticks per major tick is used by the user.
                        optimumMajorTickmarkStep = .Tickmarks.ComputeOptimumMajorTickmarkStep()
                        If labelstep >= (optimumMajorTickmarkStep / 10.0) Then
                            .MaxAlwaysDisplayed = False
                            .MinAlwaysDisplayed = False
                            .Tickmarks.Major.Step = labelstep
                        Else
                            .Tickmarks.Major.Step = -1
                        End If
                    Else
                        .Tickmarks.Major.Step = -1
                    End If
                End If

                configuration.ShowMainValueColor = .Tickmarks.Major.Label.Color

                .CustomLabels.Clear()
                For Each iCld As CustomLabel In configuration.CustomLabels
                    .CustomLabels(iCld.ScaleValue) = iCld.CustomLabel
                Next

                With .Sections
                    .Clear()
                    For Each iRng As RangeColor In configuration.RangeColors
                        Dim index As Integer = .Add(New Section)
                        Dim sec As Section = .Item(index)
                        sec.Max = iRng.HighValue
                        sec.Min = iRng.LowValue
                        sec.Color = iRng.Color
                    Next
                End With
            End With

            ' Runs after the scale block closes, with the already cast gauge, so the border sees
            ' the finished scale settings.
            SetBorderHorizontal(configuration, horizontalGauge)
        End If
    End Sub

    ''' <summary>
    ''' Identical to the vertical border routine, matching GaugeStyle against the built-in linear
    ''' border styles and then applying the three-state border and inside colours.
    ''' </summary>
    Private Sub SetBorderHorizontal(ByRef configuration As WizardConfiguration, ByVal horizontalGauge As HorizontalGauge)
        With horizontalGauge.Border
            If configuration.GaugeStyle IsNot Nothing Then
                If Array.Exists(Of LinearBorderStyle)(LinearBorderStyle.GetBuiltInStyles(), AddressOf FindLinearGaugeStyle) Then
                    .Style = CType(configuration.GaugeStyle, LinearBorderStyle)
                End If
            End If

            If configuration.CustomBorderColor IsNot Nothing Then
                If configuration.CustomBorderColor.DisplayName <> My.Resources.DefaultColorName Then
                    .Color = configuration.CustomBorderColor.Color
                Else
                    .ResetColor()
                End If
            End If

            If configuration.CustomInsideColor IsNot Nothing Then
                If configuration.CustomInsideColor.DisplayName <> My.Resources.DefaultColorName Then
                    .InsideColor = configuration.CustomInsideColor.Color
                Else
                    .ResetInsideColor()
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Same sequence as the radial routine, applied to the main scale of a vertical gauge. It has
    ''' no large-range label format and no explicit min/max display overrides before the shared True
    ''' assignment.
    ''' </summary>
    Private Sub SetTickMarksVertical(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim verticalGauge As VerticalGauge = TryCast(gauge, VerticalGauge)
        If verticalGauge IsNot Nothing Then
            verticalGauge.MainValue = configuration.MainValueActual

            With verticalGauge.MainScale
                If configuration.MaxValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMax()
                Else
                    .Max = configuration.MaxValueActual
                End If

                If configuration.MinValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                    .ResetMin()
                Else
                    .Min = configuration.MinValueActual
                End If

                .Bar.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Visible = configuration.ShowGaugeReferenceBar
                .Tickmarks.Major.Label.Visible = configuration.ShowLabels
                .MaxAlwaysDisplayed = True
                .MinAlwaysDisplayed = True

                Dim optimumMajorTickmarkStep As Double

                If Not IsNumeric(configuration.LabelStep) Then
                    .Tickmarks.Major.Step = -1
                Else
                    Dim labelstep As Double
                    If Double.TryParse(configuration.LabelStep, labelstep) Then
                        'do not show min and max labels if the major ticks per major tick is used by the user.
                        optimumMajorTickmarkStep = .Tickmarks.ComputeOptimumMajorTickmarkStep()
                        If labelstep >= (optimumMajorTickmarkStep / 10.0) Then
                            .MaxAlwaysDisplayed = False
                            .MinAlwaysDisplayed = False
                            .Tickmarks.Major.Step = labelstep
                        Else
                            .Tickmarks.Major.Step = -1
                        End If
                    Else
                        .Tickmarks.Major.Step = -1
                    End If
                End If

                configuration.ShowMainValueColor = .Tickmarks.Major.Label.Color

                .CustomLabels.Clear()
                For Each iCld As CustomLabel In configuration.CustomLabels
                    .CustomLabels(iCld.ScaleValue) = iCld.CustomLabel
                Next

                With .Sections
                    .Clear()
                    For Each iRng As RangeColor In configuration.RangeColors
                        Dim index As Integer = .Add(New Section)
                        Dim sec As Section = .Item(index)
                        sec.Max = iRng.HighValue
                        sec.Min = iRng.LowValue
                        sec.Color = iRng.Color
                    Next
                End With
            End With

            SetBordersVertical(configuration, verticalGauge)
        End If
    End Sub

    ''' <summary>
    ''' Uses the linear style list and FindLinearGaugeStyle, as the horizontal border does, so both
    ''' linear orientations accept the same style names.
    ''' </summary>
    Private Sub SetBordersVertical(ByRef configuration As WizardConfiguration, ByVal verticalGauge As VerticalGauge)
        With verticalGauge.Border
            If configuration.GaugeStyle IsNot Nothing Then
                If Array.Exists(Of LinearBorderStyle)(LinearBorderStyle.GetBuiltInStyles(), AddressOf FindLinearGaugeStyle) Then
                    .Style = CType(configuration.GaugeStyle, LinearBorderStyle)
                End If
            End If

            If configuration.CustomBorderColor IsNot Nothing Then
                If configuration.CustomBorderColor.DisplayName <> My.Resources.DefaultColorName Then
                    .Color = configuration.CustomBorderColor.Color
                Else
                    .ResetColor()
                End If
            End If

            If configuration.CustomInsideColor IsNot Nothing Then
                If configuration.CustomInsideColor.DisplayName <> My.Resources.DefaultColorName Then
                    .InsideColor = configuration.CustomInsideColor.Color
                Else
                    .ResetInsideColor()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps at most one background image on the gauge, and only while the inside colour is the
    ''' special image entry. Choosing any other inside colour removes images and also clears
    ''' CustomInsideImage in the configuration.
    ''' </summary>
    Private Shared Sub SetImages(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        ' This is a reference comparison, so only the exact object returned by GetImageColor
        ' selects the image path, not an equal-looking colour entry.
        If configuration.CustomInsideColor Is ColorListWithDefaultAndImage.GetImageColor() Then

            'check for existing image from previous edits
            If gauge.Images.Count > 0 Then
                gauge.Images.Clear()
            End If

            ' A file that exists on disk takes priority and is loaded fresh with the chosen
            ' stretch mode. Otherwise a previously stored CustomInsideImage is reused as-is, and
            ' if neither exists no image is added.
            If System.IO.File.Exists(configuration.CustomInsideFile) Then

                Dim newimage As New BitmapImage(System.Drawing.Image.FromFile(configuration.CustomInsideFile))
                If configuration.StretchInsideImage Then
                    newimage.SizeMode = ImageSizeMode.StretchImage

                Else
                    newimage.SizeMode = ImageSizeMode.Normal
                End If
                gauge.Images.Add(newimage)

            ElseIf configuration.CustomInsideImage IsNot Nothing Then
                gauge.Images.Add(configuration.CustomInsideImage)
            End If
        Else
            ' The configuration is changed here as well as the gauge, so a later switch back to
            ' the image option will not reuse this stored image.
            configuration.CustomInsideImage = Nothing
            If gauge.Images.Count > 0 Then
                gauge.Images.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies only when the gauge is the library's Gauge type. Needle colour either follows the
    ''' range colours or does not, and the palette is applied before the explicit indicator colour.
    ''' </summary>
    Private Shared Sub SetMainIndicator(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim chartGauge As Gauge = TryCast(gauge, Gauge)
        If chartGauge IsNot Nothing Then
            If configuration.NeedleColorMatchesRangeColor Then
                chartGauge.MainIndicator.UseRangeColor = RangeType.Color
            Else
                chartGauge.MainIndicator.UseRangeColor = RangeType.None
            End If

            ' The palette is set before the custom indicator colour, so an explicitly chosen
            ' colour is applied on top of the scheme.
            gauge.Palette = configuration.ColorScheme
            ' Same three-state colour rule: null leaves the indicator colour unchanged, and the
            ' default name resets it.
            If configuration.CustomIndicatorColor IsNot Nothing Then
                If configuration.CustomIndicatorColor.DisplayName <> My.Resources.DefaultColorName Then
                    chartGauge.MainIndicator.Color = configuration.CustomIndicatorColor.Color
                Else
                    chartGauge.MainIndicator.ResetColor()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the panel's value, character style, padding, value format, segment colour, border and
    ''' unlit transparency. It works only when the gauge is a DigitalPanel.
    ''' </summary>
    Private Sub SetDigitalProperties(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim digitalGauge As DigitalPanel = TryCast(gauge, DigitalPanel)
        If digitalGauge IsNot Nothing Then
            With digitalGauge
                .Value = configuration.MainValueActual

                ' GaugeStyle is matched against the built-in digital character styles through
                ' FindDigitalCharacterStyle. This relies on _configuration having been set by
                ' Translate.
                If Array.Exists(Of DigitalCharacterStyle)(DigitalCharacterStyle.GetBuiltInStyles(), AddressOf FindDigitalCharacterStyle) Then
                    .Appearance.Style = CType(configuration.GaugeStyle, DigitalCharacterStyle)
                End If

                ' NumberOfSegments is passed directly as the panel's value padding.
                .ValuePadding = configuration.NumberOfSegments

                'set value format for digital gauges
                If configuration.MainValueFormat IsNot Nothing Then
                    ' The same three resource strings as SetMainFormat choose the format, but here
                    ' the result is a format string on the panel. The custom case uses the mask
                    ' directly, and unmatched text leaves the format alone.
                    Select Case configuration.MainValueFormat
                        Case My.Resources.MainFormatDefault
                            SetDigitalValueFormat(configuration, digitalGauge)
                        Case My.Resources.MainFormatCurrency
                            SetDigitalCurrencyValueFormat(configuration, digitalGauge)

                        Case My.Resources.MainFormatCustom
                            .ValueFormat = configuration.CustomMask
                    End Select
                End If

                'appearance
                If configuration.SegmentColor IsNot Nothing Then
                    ' Unlike the other colour options, a null SegmentColor also resets the colour,
                    ' so the segments never keep a stale custom colour.
                    If configuration.SegmentColor.DisplayName <> My.Resources.DefaultColorName Then
                        .Appearance.Color = configuration.SegmentColor.Color
                    Else
                        .Appearance.ResetColor()
                    End If
                Else
                    .Appearance.ResetColor()
                End If

                'border
                With .Border

                    ' Border visibility always follows ShowBorder, while the inside colour follows
                    ' the three-state rule.
                    .Visible = configuration.ShowBorder

                    If configuration.CustomInsideColor IsNot Nothing Then
                        If configuration.CustomInsideColor.DisplayName <> My.Resources.DefaultColorName Then
                            .InsideColor = configuration.CustomInsideColor.Color
                        Else
                            .ResetInsideColor()
                        End If
                    End If

                End With

                'segments/transparency
                .Appearance.OffDigitTransparency = configuration.UnlitTransparency

            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds a "#." pattern followed by a zero for each requested decimal. For example, "3" gives
    ''' "#.000" and "0" gives "#.". Values above 99 are capped at 99, and any other input gives two
    ''' decimals.
    ''' </summary>
    Private Shared Sub SetDigitalValueFormat(ByRef configuration As WizardConfiguration, ByVal DigitalPanel As DigitalPanel)
        Dim decimals As Integer
        ' TryParse accepts only integer text, so "2.5", "auto" or "-1" all take the two-decimal
        ' fallback.
        If Integer.TryParse(configuration.Decimals, decimals) AndAlso decimals >= 0 Then
            If decimals > 99 Then
                decimals = 99
            End If
            'only display decimal if requested
            DigitalPanel.ValueFormat = String.Format("#.{0}", "".PadRight(decimals, "0"c))
        Else
            ' The fallback is always two zeros, giving "#.00".
            DigitalPanel.ValueFormat = String.Format("#.{0}", "".PadRight(2, "0"c))
        End If
    End Sub

    ''' <summary>
    ''' Same rules as SetDigitalValueFormat, with the current culture's currency symbol placed
    ''' before the pattern. For example, "1" with a dollar symbol gives "$#.0".
    ''' </summary>
    Private Shared Sub SetDigitalCurrencyValueFormat(ByRef configuration As WizardConfiguration, ByVal DigitalPanel As DigitalPanel)

        Dim decimals As Integer
        If Integer.TryParse(configuration.Decimals, decimals) AndAlso decimals >= 0 Then
            If decimals > 99 Then
                decimals = 99
            End If
            'only display decimal if requested
            DigitalPanel.ValueFormat = String.Format("{0}#.{1}", Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "".PadRight(decimals, "0"c))
        Else
            ' Non-integer or negative Decimals fall back to two decimals after the currency
            ' symbol.
            DigitalPanel.ValueFormat = String.Format("{0}#.{1}", Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "".PadRight(2, "0"c))
        End If

    End Sub
End Class
