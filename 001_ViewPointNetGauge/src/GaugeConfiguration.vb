''' <summary>
''' Holds one gauge's display settings behind IGaugeConfiguration as plain fields with defaults. The
''' three value-key setters raise their matching changed event only when the new text differs from
''' the old. They raise it after the field is updated, so handlers read the new key. The gauge kind
''' is stored as an enum and exposed to the interface as text, with unrecognised text mapped to
''' Custom.
''' </summary>
Friend Class GaugeConfiguration
    Implements IGaugeConfiguration

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Raised with Nothing as the EventArgs, so handlers must not dereference their second
    ''' argument.
    ''' </summary>
    Public Event MainValueKeyChanged As EventHandler Implements IGaugeConfiguration.MainValueKeyChanged
    Public Event MaxValueKeyChanged As EventHandler Implements IGaugeConfiguration.MaxValueKeyChanged
    Public Event MinValueKeyChanged As EventHandler Implements IGaugeConfiguration.MinValueKeyChanged

    ''' <summary>
    ''' Stored exactly as given, with no parsing or validation.
    ''' </summary>
    Private _propertyString As String
    Property PropertyString() As String Implements IGaugeConfiguration.PropertyString
        Get
            Return _propertyString
        End Get
        Set(ByVal value As String)
            _propertyString = value
        End Set
    End Property

    Private _borderShown As Boolean
    Property BorderShown() As Boolean Implements IGaugeConfiguration.BorderShown
        Get
            Return _borderShown
        End Get
        Set(ByVal value As Boolean)
            _borderShown = value
        End Set
    End Property

    Private _gaugeStyleString As String
    Property GaugeStyleString() As String Implements IGaugeConfiguration.GaugeStyleString
        Get
            Return _gaugeStyleString
        End Get
        Set(ByVal value As String)
            _gaugeStyleString = value
        End Set
    End Property

    ''' <summary>
    ''' Only GaugeTypeString is part of the interface; it and this enum-typed property share one
    ''' field, which starts as Radial.
    ''' </summary>
    Private _gaugeType As ViewPointGauge.GaugeType = ViewPointGauge.GaugeType.Radial
    Property GaugeType() As ViewPointGauge.GaugeType
        Get
            Return _gaugeType
        End Get
        Set(ByVal value As ViewPointGauge.GaugeType)
            _gaugeType = value
        End Set
    End Property

    Property GaugeTypeString() As String Implements IGaugeConfiguration.GaugeTypeString
        Get
            ' Returns the enum name, so text read here and written back keeps the same kind,
            ' Custom included, since "Custom" falls to Case Else.
            Return _gaugeType.ToString
        End Get
        Set(ByVal value As String)
            ' Any text other than the four names, including Nothing or an empty string, becomes
            ' Custom; for example "Digital" gives Digital and "Gauge" gives Custom.
            Select Case value
                Case "Radial"
                    _gaugeType = ViewPointGauge.GaugeType.Radial
                Case "Horizontal"
                    _gaugeType = ViewPointGauge.GaugeType.Horizontal
                Case "Vertical"
                    _gaugeType = ViewPointGauge.GaugeType.Vertical
                Case "Digital"
                    _gaugeType = ViewPointGauge.GaugeType.Digital
                Case Else
                    _gaugeType = ViewPointGauge.GaugeType.Custom
            End Select
        End Set
    End Property

    Private _mainValueKey As String
    Property MainValueKey() As String Implements IGaugeConfiguration.MainValueKey
        Get
            Return _mainValueKey
        End Get
        Set(ByVal value As String)
            ' VB's <> treats Nothing and an empty string as equal, so changing the key from
            ' Nothing to "" raises no event, and setting the same key twice raises it only once.
            If _mainValueKey <> value Then
                _mainValueKey = value

                RaiseEvent MainValueKeyChanged(Me, Nothing)
            End If
        End Set
    End Property

    Private _maxValueKey As String
    Property MaxValueKey() As String Implements IGaugeConfiguration.MaxValueKey
        Get
            Return _maxValueKey
        End Get
        Set(ByVal value As String)
            ' Same change check and event order as MainValueKey.
            If _maxValueKey <> value Then
                _maxValueKey = value

                RaiseEvent MaxValueKeyChanged(Me, Nothing)
            End If
        End Set
    End Property

    Private _minValuekey As String
    Property MinValueKey() As String Implements IGaugeConfiguration.MinValueKey
        Get
            Return _minValuekey
        End Get
        Set(ByVal value As String)
            ' Same change check and event order as MainValueKey.
            If _minValuekey <> value Then
                _minValuekey = value

                RaiseEvent MinValueKeyChanged(Me, Nothing)
            End If
        End Set
    End Property

    Private _customInsideFileName As String
    Property CustomInsideFileName() As String Implements IGaugeConfiguration.CustomInsideFileName
        Get
            Return _customInsideFileName
        End Get
        Set(ByVal value As String)
            _customInsideFileName = value
        End Set
    End Property

    Private _mainValueLabelColor As System.Drawing.Color = SystemColors.ControlText
    Property MainValueLabelColor() As System.Drawing.Color Implements IGaugeConfiguration.MainValueLabelColor
        Get
            Return _mainValueLabelColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _mainValueLabelColor = value
        End Set
    End Property

    Private _mainValueLabelPosition As New System.Drawing.PointF(0.5F, 0.75F)
    Property MainValueLabelPosition() As System.Drawing.PointF Implements IGaugeConfiguration.MainValueLabelPosition
        Get
            Return _mainValueLabelPosition
        End Get
        Set(ByVal value As System.Drawing.PointF)
            _mainValueLabelPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as False, like BorderShown, since neither has an initializer.
    ''' </summary>
    Private _showMainValueLabel As Boolean
    Property ShowMainValueLabel() As Boolean Implements IGaugeConfiguration.ShowMainValueLabel
        Get
            Return _showMainValueLabel
        End Get
        Set(ByVal value As Boolean)
            _showMainValueLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike the other string settings.
    ''' </summary>
    Private _mainValueLabelFormat As String = ""
    Property MainValueLabelFormat() As String Implements IGaugeConfiguration.MainValueLabelFormat
        Get
            Return _mainValueLabelFormat
        End Get
        Set(ByVal value As String)
            _mainValueLabelFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so it starts as Color.Empty rather than a real color.
    ''' </summary>
    Private _backgroundColor As System.Drawing.Color
    Property BackgroundColor() As System.Drawing.Color Implements IGaugeConfiguration.BackgroundColor
        Get
            Return _backgroundColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _backgroundColor = value
        End Set
    End Property

End Class
