' Turns a stored gauge configuration, made of type and style strings and serialized property text,
' into the wizard's editable configuration. Translate first copies the properties every gauge kind
' shares, then either rebuilds the custom image list or loads the property text into a temporary
' ChartFX gauge of the matching kind and reads scale, border, indicator, digital and image
' settings from it. Colors become entries of shared color lists. A color equal to its part's reset
' value maps to the list's default entry; otherwise a matching entry is found by ARGB value, or a
' new wrapper is appended when none matches. Searches read their target from the instance fields
' _findColor and _image, so each must be assigned directly before its lookup, and callers of the
' single shared instance share that state.
Imports SEQUEL.Common.Controls
Imports ChartFX.WinForms.Gauge

Friend Class ConfigurationToWizardConfiguration
    Implements ITranslator(Of IGaugeConfiguration, WizardConfiguration)

    ''' <summary>
    ''' Single shared instance, created on the first GetTranslator call.
    ''' </summary>
    Private Shared _translator As ConfigurationToWizardConfiguration

    ''' <summary>
    ''' Parses a custom gauge's property string into the wizard's CustomImagesDouble collection.
    ''' </summary>
    Private _customImageAdaptor As New CustomImagesPropertyAdaptor(Of Double)
    ''' <summary>
    ''' Search target that FindImage compares against; assigned before every Exists call.
    ''' </summary>
    Private _image As CustomImage
    ''' <summary>
    ''' Search target that SearchForColor compares against; assigned before every Find call that
    ''' uses it.
    ''' </summary>
    Private _findColor As Color

    ''' <summary>
    ''' Private so that instances come only from GetTranslator.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the same instance on every call after the first.
    ''' </summary>
    Friend Shared Function GetTranslator() As ConfigurationToWizardConfiguration
        If _translator Is Nothing Then
            _translator = New ConfigurationToWizardConfiguration
        End If
        Return _translator
    End Function

    ''' <summary>
    ''' Base properties must be set first because the GaugeType they assign picks the branch below;
    ''' a type string that matches no case leaves whatever GaugeType toParameter already held.
    ''' </summary>
    Public Sub Translate(ByVal fromParameter As IGaugeConfiguration, ByVal toParameter As WizardConfiguration) Implements ITranslator(Of IGaugeConfiguration, WizardConfiguration).Translate
        SetupBaseProperties(fromParameter, toParameter)

        If toParameter.GaugeType = GaugeType.Custom Then
            SetupCustomImageProperties(fromParameter, toParameter)
        Else
            SetupGaugeProperties(fromParameter, toParameter)
        End If

    End Sub

#Region " Setup "

    ''' <summary>
    ''' Copies the properties common to all gauge kinds; fields whose source is missing keep the
    ''' wizard's previous values, as noted below.
    ''' </summary>
    Private Sub SetupBaseProperties(ByRef gaugeConfiguration As IGaugeConfiguration, ByRef wizardConfiguration As WizardConfiguration)
        With gaugeConfiguration
            ' Matches the stored text against enum names, so "Radial" selects GaugeType.Radial;
            ' any other text leaves GaugeType unchanged.
            Select Case .GaugeTypeString
                Case GaugeType.Custom.ToString
                    wizardConfiguration.GaugeType = GaugeType.Custom
                Case GaugeType.Digital.ToString
                    wizardConfiguration.GaugeType = GaugeType.Digital
                Case GaugeType.Horizontal.ToString
                    wizardConfiguration.GaugeType = GaugeType.Horizontal
                Case GaugeType.Radial.ToString
                    wizardConfiguration.GaugeType = GaugeType.Radial
                Case GaugeType.Vertical.ToString
                    wizardConfiguration.GaugeType = GaugeType.Vertical
            End Select

            ' A Nothing style keeps the wizard's current style, while an empty string is still
            ' copied.
            If Not .GaugeStyleString Is Nothing Then
                wizardConfiguration.GaugeStyle = .GaugeStyleString
            End If


            ' Null or empty keys leave the value and its type untouched; the same holds for the
            ' max and min keys below.
            If Not String.IsNullOrEmpty(.MainValueKey) Then
                SplitKeyAndType(.MainValueKey, wizardConfiguration.MainValue, wizardConfiguration.MainValueType)
            End If

            If Not String.IsNullOrEmpty(.MaxValueKey) Then
                SplitKeyAndType(.MaxValueKey, wizardConfiguration.MaxValue, wizardConfiguration.MaxValueType)
            End If

            If Not String.IsNullOrEmpty(.MinValueKey) Then
                SplitKeyAndType(.MinValueKey, wizardConfiguration.MinValue, wizardConfiguration.MinValueType)
            End If

            ' Copied unconditionally, so a Nothing file name clears the wizard's value.
            wizardConfiguration.CustomInsideFile = .CustomInsideFileName

            wizardConfiguration.ShowMainValue = .ShowMainValueLabel
            ' Label color and position are read only when the label is shown; otherwise the wizard
            ' keeps whatever it held.
            If wizardConfiguration.ShowMainValue Then
                wizardConfiguration.ShowMainValueColor = .MainValueLabelColor
                wizardConfiguration.ShowMainValuePosition = .MainValueLabelPosition
            End If

            wizardConfiguration.SetMainValueFormatString(.MainValueLabelFormat)

            ' Unlike the part colors further down, the background is not compared with a reset
            ' value; it is matched by ARGB in the shared list, or a new entry named after
            ' Color.Name is added and used.
            _findColor = .BackgroundColor
            wizardConfiguration.BackgroundColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
            If wizardConfiguration.BackgroundColor Is Nothing Then
                Dim w As New ColorWrapper(.BackgroundColor, .BackgroundColor.Name)
                ColorListWithDefault.GetObject.Add(w)
                wizardConfiguration.BackgroundColor = w
            End If

            wizardConfiguration.ShowExternalBorder = .BorderShown
        End With
    End Sub

    ''' <summary>
    ''' Splits a stored key on colons. "A:B:C" gives Value "A:B" and type "C"; a two-part key whose
    ''' first part equals the auto-select resource text gives that text and no type; any other
    ''' shape, such as "A:B:C:D" or "A", returns the whole key with no type.
    ''' </summary>
    Private Shared Sub SplitKeyAndType(ByVal key As String, ByRef Value As String, ByRef type As String)
        ' The one-character string converts to the colon separator character.
        Dim KeySegments As String() = key.Split(":")
        If KeySegments.Length = 3 Then
            Value = String.Format(Globalization.CultureInfo.CurrentCulture, "{0}:{1}", KeySegments(0), KeySegments(1))
            type = KeySegments(2)
        ElseIf KeySegments.Length = 2 AndAlso KeySegments(0) = My.Resources.AutoSelectValue Then
            Value = KeySegments(0)
            type = Nothing
        Else
            Value = key
            type = Nothing
        End If
    End Sub

#End Region

#Region " Custom Gauge "

    ''' <summary>
    ''' Custom gauges hold their images in the property text. After parsing, each non-resource image
    ''' is added to the shared CustomImageList unless an entry with the same resource flag and
    ''' location already exists. An empty property string leaves CustomImagesDouble as it was.
    ''' </summary>
    Private Sub SetupCustomImageProperties(ByRef fromParameter As IGaugeConfiguration, ByRef configuration As WizardConfiguration)

        If Not String.IsNullOrEmpty(fromParameter.PropertyString) Then
            _customImageAdaptor.StringToClass(fromParameter.PropertyString, configuration.CustomImagesDouble)
            Dim imageList As CustomImageList = CustomImageList.GetObject

            For Each item As ICustomImageFileItem In configuration.CustomImagesDouble
                If Not item.Image.IsResourceImage Then
                    ' FindImage reads this field, so it must be set before Exists runs for this
                    ' item.
                    _image = item.Image
                    If Not imageList.Exists(AddressOf FindImage) Then
                        imageList.Add(item.Image)
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Two images count as the same when resource flag and location match, whatever object each is.
    ''' </summary>
    Private Function FindImage(ByVal s As CustomImage) As Boolean
        If s.IsResourceImage = Me._image.IsResourceImage AndAlso s.ImageLocation = Me._image.ImageLocation Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Standard Gauge "

    ''' <summary>
    ''' Nothing also compares equal to "" in Visual Basic, so a missing property string returns here
    ''' too and nothing is read from a gauge.
    ''' </summary>
    Private Sub SetupGaugeProperties(ByRef fromParameter As IGaugeConfiguration, ByRef configuration As WizardConfiguration)
        If fromParameter.PropertyString = "" Then
            Return
        End If

        ' Custom and unrecognised types have no temporary gauge, which ends the translation here.
        Dim tempGauge As BaseGauge = GetTempGauge(configuration)
        If tempGauge Is Nothing Then
            Return
        End If

        ' The gauge must be loaded before any reader runs, since every value below comes from the
        ' loaded object; SetTickMarks does nothing for Digital gauges.
        LoadTempGauge(fromParameter.PropertyString, tempGauge)
        SetTickMarks(configuration, tempGauge)
        SetMainIndicator(configuration, tempGauge)

        If configuration.GaugeType = GaugeType.Digital Then
            SetDigitalProperties(configuration, tempGauge)
        End If

        ' Runs last so that, when the gauge has images, the image entry replaces any
        ' CustomInsideColor set by the border or digital steps.
        SetImages(configuration, tempGauge)

    End Sub

    ''' <summary>
    ''' Builds a new, empty gauge of the configured kind; there is no case for Custom, which returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function GetTempGauge(ByRef toParameter As WizardConfiguration) As BaseGauge
        Select Case toParameter.GaugeType
            Case ViewPointGauge.GaugeType.Digital
                Return New DigitalPanel
            Case ViewPointGauge.GaugeType.Horizontal
                Return New HorizontalGauge

            Case ViewPointGauge.GaugeType.Radial
                Return New RadialGauge
            Case ViewPointGauge.GaugeType.Vertical
                Return New VerticalGauge
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Deserializes the property text onto the given gauge object, which the later steps then read.
    ''' </summary>
    Private Shared Sub LoadTempGauge(ByVal configurationString As String, ByRef gauge As BaseGauge)
        Dim basePropertyAdaptor As New BaseGaugePropertyAdaptor
        basePropertyAdaptor.StringToClass(configurationString, gauge)
    End Sub

#Region " Gauge "

    ''' <summary>
    ''' No Digital case: digital panels take their border and inside color from SetDigitalProperties
    ''' instead.
    ''' </summary>
    Private Sub SetTickMarks(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Select Case configuration.GaugeType
            Case GaugeType.Radial
                SetTickMarksRadial(configuration, gauge)
            Case GaugeType.Horizontal
                SetTickMarksHorizontal(configuration, gauge)
            Case GaugeType.Vertical
                SetTickMarksVertical(configuration, gauge)
        End Select
    End Sub

#Region " Radial "

    ''' <summary>
    ''' Reads scale bar visibility, label settings, custom labels, range sections and cap color from
    ''' a radial gauge, then its border colors; a gauge of another kind is ignored.
    ''' </summary>
    Private Sub SetTickMarksRadial(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim radialGauge As RadialGauge = TryCast(gauge, RadialGauge)
        If Not radialGauge Is Nothing Then
            With radialGauge.MainScale
                configuration.ShowGaugeReferenceBar = .Bar.Visible
                configuration.ShowLabels = .Tickmarks.Major.Label.Visible
                ' A step of -1 becomes the auto-select resource text; any other step is formatted
                ' with the current culture's number format.
                If .Tickmarks.Major.Step = -1 Then
                    configuration.LabelStep = My.Resources.AutoSelectValue
                Else
                    configuration.LabelStep = .Tickmarks.Major.Step.ToString(Globalization.CultureInfo.CurrentCulture)
                End If

                ' Cleared first so the list holds only labels from this gauge, not ones left by an
                ' earlier translation.
                configuration.CustomLabels.Clear()
                ' Custom labels are read as a dictionary of position keys and label values. If the
                ' enumerator is not a dictionary enumerator, the list stays empty.
                Dim labelEnumerator As Collections.IDictionaryEnumerator = TryCast(.CustomLabels.GetEnumerator(), Collections.IDictionaryEnumerator)
                If Not labelEnumerator Is Nothing Then
                    Dim i As Integer = 0
                    ' The first MoveNext moves onto the first entry; the loop then runs Count
                    ' times, so three labels add entries 0, 1 and 2 and the final MoveNext runs
                    ' past the end without being read.
                    labelEnumerator.MoveNext()
                    Do Until i >= .CustomLabels.Count
                        configuration.CustomLabels.Add(New CustomLabel(CDbl(labelEnumerator.Key), labelEnumerator.Value.ToString))
                        labelEnumerator.MoveNext()
                        i += 1
                    Loop
                End If

                ' Each scale section becomes one RangeColor with the same min, max and color.
                configuration.RangeColors.Clear()
                For Each section As Section In .Sections
                    configuration.RangeColors.Add(New RangeColor(section.Min, section.Max, section.Color))
                Next

                ' Saves the loaded cap color, then resets the cap to learn its default; this only
                ' changes the temporary gauge, which is discarded afterwards.
                _findColor = .Cap.Color
                .Cap.ResetColor()

                ' A loaded color equal to the reset color means the configuration kept the
                ' default, so the list's default entry is used instead of a specific color.
                If _findColor = .Cap.Color Then
                    configuration.CustomCapColor = ColorListWithDefault.GetDefaultColor
                Else
                    configuration.CustomCapColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
                    If configuration.CustomCapColor Is Nothing Then
                        Dim w As New ColorWrapper(_findColor, _findColor.Name)
                        ColorListWithDefault.GetObject.Add(w)
                        configuration.CustomCapColor = w
                    End If
                End If

            End With

            SetBorderRadial(configuration, radialGauge)
        End If
    End Sub

    ''' <summary>
    ''' The border color is matched in the default color list, while the inside color is matched in
    ''' the list that also has an image entry; each goes through the same save, reset and compare
    ''' steps as the cap color.
    ''' </summary>
    Private Sub SetBorderRadial(ByRef configuration As WizardConfiguration, ByVal radialGauge As RadialGauge)
        Dim border As RadialBorder = radialGauge.Border
        _findColor = border.Color
        border.ResetColor()
        If _findColor = border.Color Then
            configuration.CustomBorderColor = ColorListWithDefault.GetDefaultColor
        Else
            configuration.CustomBorderColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomBorderColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefault.GetObject.Add(w)
                configuration.CustomBorderColor = w
            End If
        End If

        _findColor = border.InsideColor
        border.ResetInsideColor()
        If _findColor = border.InsideColor Then
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetDefaultColor
        Else
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomInsideColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefaultAndImage.GetObject.Add(w)
                configuration.CustomInsideColor = w
            End If
        End If
    End Sub

#End Region

#Region " Horizontal "

    ''' <summary>
    ''' Reads the same scale values as the radial reader through the linear gauge's main scale;
    ''' horizontal gauges have no cap color.
    ''' </summary>
    Private Sub SetTickMarksHorizontal(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim horizontalGauge As HorizontalGauge = TryCast(gauge, HorizontalGauge)
        If Not horizontalGauge Is Nothing Then
            ' DirectCast reaches the LinearGauge members that this gauge inherits.
            With DirectCast(horizontalGauge, LinearGauge).MainScale
                configuration.ShowGaugeReferenceBar = .Bar.Visible
                configuration.ShowLabels = .Tickmarks.Major.Label.Visible
                ' As for radial gauges, -1 becomes the auto-select text.
                If .Tickmarks.Major.Step = -1 Then
                    configuration.LabelStep = My.Resources.AutoSelectValue
                Else
                    configuration.LabelStep = .Tickmarks.Major.Step.ToString(Globalization.CultureInfo.CurrentCulture)
                End If

                configuration.CustomLabels.Clear()
                Dim labelEnumerator As Collections.IDictionaryEnumerator = TryCast(.CustomLabels.GetEnumerator(), Collections.IDictionaryEnumerator)
                If Not labelEnumerator Is Nothing Then
                    Dim i As Integer = 0
                    labelEnumerator.MoveNext()
                    ' Counts to the label total rather than using MoveNext's result, as in the
                    ' radial reader.
                    Do Until i >= .CustomLabels.Count
                        configuration.CustomLabels.Add(New CustomLabel(CDbl(labelEnumerator.Key), labelEnumerator.Value.ToString))
                        labelEnumerator.MoveNext()
                        i += 1
                    Loop
                End If

                configuration.RangeColors.Clear()
                For Each section As Section In .Sections
                    configuration.RangeColors.Add(New RangeColor(section.Min, section.Max, section.Color))
                Next
            End With
            SetBorderHorizontal(configuration, horizontalGauge)
        End If
    End Sub

    ''' <summary>
    ''' Same border and inside color mapping as SetBorderRadial, using the linear border.
    ''' </summary>
    Private Sub SetBorderHorizontal(ByRef configuration As WizardConfiguration, ByVal horizontalGauge As HorizontalGauge)
        Dim border As LinearBorder = DirectCast(horizontalGauge, LinearGauge).Border
        _findColor = border.Color
        border.ResetColor()
        If _findColor = border.Color Then
            configuration.CustomBorderColor = ColorListWithDefault.GetDefaultColor
        Else
            configuration.CustomBorderColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomBorderColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefault.GetObject.Add(w)
                configuration.CustomBorderColor = w
            End If
        End If

        _findColor = border.InsideColor
        border.ResetInsideColor()
        If _findColor = border.InsideColor Then
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetDefaultColor
        Else
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomInsideColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefaultAndImage.GetObject.Add(w)
                configuration.CustomInsideColor = w
            End If
        End If
    End Sub

#End Region

#Region " Vertical "

    ''' <summary>
    ''' Identical steps to the horizontal reader, applied to a vertical gauge.
    ''' </summary>
    Private Sub SetTickMarksVertical(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim VerticalGauge As VerticalGauge = TryCast(gauge, VerticalGauge)
        If Not VerticalGauge Is Nothing Then
            With DirectCast(VerticalGauge, LinearGauge).MainScale
                configuration.ShowGaugeReferenceBar = .Bar.Visible
                configuration.ShowLabels = .Tickmarks.Major.Label.Visible
                If .Tickmarks.Major.Step = -1 Then
                    configuration.LabelStep = My.Resources.AutoSelectValue
                Else
                    configuration.LabelStep = .Tickmarks.Major.Step.ToString(Globalization.CultureInfo.CurrentCulture)
                End If

                configuration.CustomLabels.Clear()
                Dim labelEnumerator As Collections.IDictionaryEnumerator = TryCast(.CustomLabels.GetEnumerator(), Collections.IDictionaryEnumerator)
                If Not labelEnumerator Is Nothing Then
                    Dim i As Integer = 0
                    labelEnumerator.MoveNext()
                    ' Same counted loop over custom labels as the other readers.
                    Do Until i >= .CustomLabels.Count
                        configuration.CustomLabels.Add(New CustomLabel(CDbl(labelEnumerator.Key), labelEnumerator.Value.ToString))
                        labelEnumerator.MoveNext()
                        i += 1
                    Loop
                End If

                configuration.RangeColors.Clear()
                For Each section As Section In .Sections
                    configuration.RangeColors.Add(New RangeColor(section.Min, section.Max, section.Color))
                Next
            End With
            SetBordersVertical(configuration, VerticalGauge)
        End If
    End Sub

    ''' <summary>
    ''' Same border and inside color mapping as the horizontal version.
    ''' </summary>
    Private Sub SetBordersVertical(ByRef configuration As WizardConfiguration, ByVal verticalGauge As VerticalGauge)
        Dim border As LinearBorder = DirectCast(verticalGauge, LinearGauge).Border
        _findColor = border.Color
        border.ResetColor()
        If _findColor = border.Color Then
            configuration.CustomBorderColor = ColorListWithDefault.GetDefaultColor
        Else
            configuration.CustomBorderColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomBorderColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefault.GetObject.Add(w)
                configuration.CustomBorderColor = w
            End If
        End If

        _findColor = border.InsideColor
        border.ResetInsideColor()
        If _findColor = border.InsideColor Then
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetDefaultColor
        Else
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetObject.Find(AddressOf SearchForColor)
            If configuration.CustomInsideColor Is Nothing Then
                Dim w As New ColorWrapper(_findColor, _findColor.Name)
                ColorListWithDefaultAndImage.GetObject.Add(w)
                configuration.CustomInsideColor = w
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Any image on the gauge switches the inside color to the image entry, even when the first
    ''' image is not a BitmapImage; only the first image is read.
    ''' </summary>
    Private Shared Sub SetImages(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        If gauge.Images.Count > 0 Then
            configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetImageColor

            Dim image As BitmapImage = TryCast(gauge.Images(0), BitmapImage)
            If Not image Is Nothing Then
                configuration.CustomInsideImage = image
                ' Only the Stretch size mode sets stretching; every other mode clears it.
                If image.SizeMode = ImageSizeMode.Stretch Then
                    configuration.StretchInsideImage = True
                Else
                    configuration.StretchInsideImage = False
                End If
            End If
        End If
    End Sub

#End Region

#Region " Indicator "

    ''' <summary>
    ''' Applies only to gauges that derive from Gauge; others leave the indicator settings
    ''' unchanged.
    ''' </summary>
    Private Sub SetMainIndicator(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim g As Gauge = TryCast(gauge, Gauge)
        If Not g Is Nothing Then
            ' The needle follows range colors only when UseRangeColor is RangeType.Value; every
            ' other setting clears the flag.
            If g.MainIndicator.UseRangeColor = RangeType.Value Then
                configuration.NeedleColorMatchesRangeColor = True
            Else
                configuration.NeedleColorMatchesRangeColor = False
            End If

            ' Palette is read from the same object as g.
            configuration.ColorScheme = gauge.Palette

            ' Indicator color uses the same save, reset and compare steps as the cap color.
            _findColor = g.MainIndicator.Color
            g.MainIndicator.ResetColor()
            If _findColor = g.MainIndicator.Color Then
                configuration.CustomIndicatorColor = ColorListWithDefault.GetDefaultColor
            Else
                configuration.CustomIndicatorColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
                If configuration.CustomIndicatorColor Is Nothing Then
                    Dim w As New ColorWrapper(_findColor, _findColor.Name)
                    ColorListWithDefault.GetObject.Add(w)
                    configuration.CustomIndicatorColor = w
                End If
            End If
        End If
    End Sub

#End Region

#Region " Digital "

    ''' <summary>
    ''' Maps a digital panel's padding, value format, segment color, border and unlit transparency
    ''' onto the wizard.
    ''' </summary>
    Private Sub SetDigitalProperties(ByRef configuration As WizardConfiguration, ByRef gauge As BaseGauge)
        Dim digital As DigitalPanel = TryCast(gauge, DigitalPanel)
        If Not digital Is Nothing Then
            With digital
                configuration.NumberOfSegments = .ValuePadding
                ' Empty format gives an empty main format; the currency resource text sets
                ' decimals; the custom resource text becomes the mask without changing
                ' MainValueFormat; any other text becomes the mask and sets the main format to
                ' custom.
                Select Case .ValueFormat
                    Case ""
                        configuration.MainValueFormat = ""
                    Case My.Resources.MainFormatCurrency
                        SetDigitalCurrencyValueFormat(configuration, digital)
                    Case My.Resources.MainFormatCustom
                        configuration.CustomMask = digital.ValueFormat
                    Case Else
                        configuration.CustomMask = digital.ValueFormat
                        configuration.MainValueFormat = My.Resources.MainFormatCustom
                End Select

                ' The segment color is not compared with a reset value; it is matched by ARGB or
                ' added as a new entry.
                _findColor = .Appearance.Color
                configuration.SegmentColor = ColorListWithDefault.GetObject.Find(AddressOf SearchForColor)
                If configuration.SegmentColor Is Nothing Then
                    Dim w As New ColorWrapper(.Appearance.Color, .Appearance.Color.Name)
                    ColorListWithDefault.GetObject.Add(w)
                    configuration.SegmentColor = w
                End If

                Dim border As LinearBorder = .Border
                configuration.ShowBorder = border.Visible
                _findColor = border.InsideColor
                ' Only the inside color is reset and compared; the border color itself is not read
                ' for digital panels.
                border.ResetInsideColor()
                If _findColor = border.InsideColor Then
                    configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetDefaultColor
                Else
                    configuration.CustomInsideColor = ColorListWithDefaultAndImage.GetObject.Find(AddressOf SearchForColor)
                    If configuration.CustomInsideColor Is Nothing Then
                        Dim w As New ColorWrapper(_findColor, _findColor.Name)
                        ColorListWithDefaultAndImage.GetObject.Add(w)
                        configuration.CustomInsideColor = w
                    End If
                End If

                configuration.UnlitTransparency = .Appearance.OffDigitTransparency
            End With
        End If
    End Sub

    ''' <summary>
    ''' Decimals are the characters after the first dot; for a format like "0.00" the dot is at
    ''' index 1, so 4 - 1 - 1 gives "2". A format with no dot leaves Decimals unchanged.
    ''' </summary>
    Private Shared Sub SetDigitalCurrencyValueFormat(ByRef configuration As WizardConfiguration, ByVal DigitalPanel As DigitalPanel)
        Dim decimalIndex As Int32
        With DigitalPanel
            Dim currencyFormat As String = .ValueFormat
            decimalIndex = .ValueFormat.IndexOf(".")
            If decimalIndex >= 0 Then
                configuration.Decimals = (currencyFormat.Length - decimalIndex - 1).ToString(Globalization.CultureInfo.CurrentCulture)
            End If
        End With
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Compares ARGB values, so a named color and an unnamed color with the same components, such
    ''' as Color.Red and FromArgb(255, 255, 0, 0), match.
    ''' </summary>
    Private Function SearchForColor(ByVal s As ColorWrapper) As Boolean
        If s.Color.ToArgb = _findColor.ToArgb Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
