' Carries a gauge setup from the wizard to a gauge in two steps: the second translator fills a
' WizardFinishedEventArgs from the wizard controller's configuration values and current gauge, and
' the first copies those event args onto an IGaugeConfiguration. Each class has a private
' constructor and is reached only through GetTranslator, which builds one shared instance on first
' use. The wizard translator also holds two property adaptors, built once and reused on every
' call.
Imports ChartFX.WinForms.Gauge

Friend Class WizardFinishedToConfigurationTranslator
    Implements ITranslator(Of WizardFinishedEventArgs, IGaugeConfiguration)
    Private Shared _translator As WizardFinishedToConfigurationTranslator

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The first call creates the instance, and every later call returns that same object.
    ''' </summary>
    Public Shared Function GetTranslator() As WizardFinishedToConfigurationTranslator
        If _translator Is Nothing Then
            _translator = New WizardFinishedToConfigurationTranslator()
        End If
        Return _translator
    End Function

    ''' <summary>
    ''' Copies each field one-to-one without checks or conversion, writing into toGauge in place.
    ''' </summary>
    Public Sub Translate(ByVal eventArgs As WizardFinishedEventArgs, ByVal toGauge As IGaugeConfiguration) Implements ITranslator(Of WizardFinishedEventArgs, IGaugeConfiguration).Translate
        With eventArgs
            toGauge.BorderShown = .BorderShown
            toGauge.GaugeStyleString = .GaugeStyleString
            toGauge.GaugeTypeString = .GaugeTypeString
            toGauge.MainValueKey = .MainValueKey
            toGauge.MaxValueKey = .MaxValueKey
            toGauge.MinValueKey = .MinValueKey
            toGauge.CustomInsideFileName = .CustomInsideFileName
            toGauge.PropertyString = .PropertyString
            toGauge.ShowMainValueLabel = .ShowMainValueLabel
            toGauge.MainValueLabelPosition = .MainValueLabelPosition
            toGauge.MainValueLabelColor = .MainValueLabelColor
            toGauge.MainValueLabelFormat = .MainValueLabelFormat
            toGauge.BackgroundColor = .BackgroundColor
        End With
    End Sub
End Class

Friend Class WizardToWizardFinishedTranslator
    Implements ITranslator(Of WizardViewController, WizardFinishedEventArgs)
    Private Shared _translator As WizardToWizardFinishedTranslator
    ''' <summary>
    ''' Created in the constructor, so each call to Translate reuses the same adaptors.
    ''' </summary>
    Private _customImageAdaptor As CustomImagesPropertyAdaptor(Of Double)
    Private _adaptor As IPropertyAdaptor(Of BaseGauge)

    Private Sub New()
        _customImageAdaptor = New CustomImagesPropertyAdaptor(Of Double)
        _adaptor = New BaseGaugePropertyAdaptor()
    End Sub

    Public Shared Function GetTranslator() As WizardToWizardFinishedTranslator
        If _translator Is Nothing Then
            _translator = New WizardToWizardFinishedTranslator()
        End If
        Return _translator
    End Function

    Public Sub Translate(ByVal fromParameter As WizardViewController, ByVal toParameter As WizardFinishedEventArgs) Implements ITranslator(Of WizardViewController, WizardFinishedEventArgs).Translate
        With fromParameter.ConfigurationValues
            toParameter.GaugeStyleString = .GaugeStyle
            toParameter.GaugeTypeString = .GaugeType.ToString
            toParameter.MainValueKey = .MainValueKey
            toParameter.MinValueKey = .MinValueKey
            toParameter.MaxValueKey = .MaxValueKey
            ' Is compares references, so only the object returned by GetImageColor selects the
            ' image file. Any other color clears the file name, so no earlier file name is carried
            ' over.
            If .CustomInsideColor Is ColorListWithDefaultAndImage.GetImageColor Then
                toParameter.CustomInsideFileName = .CustomInsideFile
            Else
                toParameter.CustomInsideFileName = ""
            End If
            ' A custom gauge stores its list of custom image values as the property string. Every
            ' other type stores the properties of the gauge currently shown.
            If .GaugeType = ViewPointGauge.GaugeType.Custom Then
                toParameter.PropertyString = _customImageAdaptor.PropertyToString(fromParameter.ConfigurationValues.CustomImagesDouble)
            Else
                toParameter.PropertyString = ExportGaugeProperties(fromParameter.CurrentGauge)
            End If
            ' For Custom and Digital gauges only the label flag is set. The label color, position
            ' and format keep whatever the event args already held.
            If .GaugeType = ViewPointGauge.GaugeType.Custom OrElse .GaugeType = ViewPointGauge.GaugeType.Digital Then
                toParameter.ShowMainValueLabel = False
            Else
                toParameter.ShowMainValueLabel = .ShowMainValue
                toParameter.MainValueLabelColor = .ShowMainValueColor
                toParameter.MainValueLabelPosition = .ShowMainValuePosition
                toParameter.MainValueLabelFormat = .GetMainValueFormatString
            End If
            toParameter.BackgroundColor = .BackgroundColor.Color
            toParameter.BorderShown = .ShowExternalBorder
        End With
    End Sub
    ''' <summary>
    ''' Turns the shown gauge's properties into one string through the shared base gauge adaptor.
    ''' </summary>
    Private Function ExportGaugeProperties(ByVal currentGauge As BaseGauge) As String
        Return _adaptor.PropertyToString(currentGauge)
    End Function
End Class
