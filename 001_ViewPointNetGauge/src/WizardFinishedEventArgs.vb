' Event arguments that report how a wizard ended: whether it was cancelled, the gauge settings it
' gathered, and which kind of wizard finished. The class implements IGaugeConfiguration, so a
' receiver can read the results through that interface like any other gauge configuration. The
' three value-key properties raise change events when their value actually changes; every other
' setting is simply stored.
#Region " Imports "

Imports System.Drawing

#End Region

Friend Class WizardFinishedEventArgs
    Inherits EventArgs
    Implements IGaugeConfiguration

#Region " Fields "

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every setting at its type's default: Cancelled False, strings Nothing, colors
    ''' Color.Empty, label position (0,0), and WizardType Gauge.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets only the cancellation flag, so a cancelled result carries no gauge settings unless they
    ''' are assigned afterwards.
    ''' </summary>
    Public Sub New(ByVal setCancelled As Boolean)
        Me._cancelled = setCancelled
    End Sub

#End Region

#Region " Properties "
    Public Property Cancelled() As Boolean
        Get
            Return (Me._cancelled)
        End Get
        Set(ByVal Value As Boolean)
            Me._cancelled = Value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for Cancelled; it is False unless the one-argument constructor or the setter
    ''' assigns it.
    ''' </summary>
    Private _cancelled As Boolean

#End Region

#Region " IGaugeConfiguration Implementation "

    Public Property PropertyString() As String Implements IGaugeConfiguration.PropertyString
        Get
            Return Me._propertyString
        End Get
        Set(ByVal Value As String)
            Me._propertyString = Value
        End Set
    End Property

    Private _propertyString As String

    Public Property BorderShown() As Boolean Implements IGaugeConfiguration.BorderShown
        Get
            Return Me._borderShown
        End Get
        Set(ByVal Value As Boolean)
            Me._borderShown = Value
        End Set
    End Property

    Private _borderShown As Boolean

    Public Property GaugeStyleString() As String Implements IGaugeConfiguration.GaugeStyleString
        Get
            Return Me._gaugeStyleString
        End Get
        Set(ByVal Value As String)
            Me._gaugeStyleString = Value
        End Set
    End Property

    Private _gaugeStyleString As String

    Public Property GaugeTypeString() As String Implements IGaugeConfiguration.GaugeTypeString
        Get
            Return Me._gaugeTypeString
        End Get
        Set(ByVal Value As String)
            Me._gaugeTypeString = Value
        End Set
    End Property

    Private _gaugeTypeString As String

    ''' <summary>
    ''' Raised by the MainValueKey setter with Nothing as the event data, so handlers must not read
    ''' the second argument.
    ''' </summary>
    Public Event MainValueKeyChanged As EventHandler Implements IGaugeConfiguration.MainValueKeyChanged

    Public Property MainValueKey() As String Implements IGaugeConfiguration.MainValueKey
        Get
            Return Me._mainValueKey
        End Get
        Set(ByVal Value As String)
            ' The VB "=" operator treats Nothing and "" as equal strings, so changing the key from
            ' Nothing to "" raises no event, and assigning "A" twice raises it only once.
            If Me._mainValueKey = Value Then Exit Property
            Me._mainValueKey = Value
            ' The field is updated before the event is raised, so a handler that reads
            ' MainValueKey sees the new key.
            RaiseEvent MainValueKeyChanged(Me, Nothing)
        End Set
    End Property

    Private _mainValueKey As String

    Public Event MaxValueKeyChanged As EventHandler Implements IGaugeConfiguration.MaxValueKeyChanged

    ''' <summary>
    ''' The Implements clause is written in lowercase, but VB names are case-insensitive, so it
    ''' binds to IGaugeConfiguration.MaxValueKey.
    ''' </summary>
    Public Property MaxValueKey() As String Implements IGaugeConfiguration.maxValueKey
        Get
            Return Me._maxValueKey
        End Get
        Set(ByVal Value As String)
            ' Same guard as MainValueKey: MaxValueKeyChanged fires only when the stored key
            ' actually differs.
            If Me._maxValueKey = Value Then Exit Property
            Me._maxValueKey = Value
            RaiseEvent MaxValueKeyChanged(Me, Nothing)
        End Set
    End Property

    Private _maxValueKey As String

    Public Event MinValueKeyChanged As EventHandler Implements IGaugeConfiguration.MinValueKeyChanged

    Public Property MinValueKey() As String Implements IGaugeConfiguration.minValueKey
        Get
            Return Me._minValuekey
        End Get
        Set(ByVal Value As String)
            ' Same guard again; MinValueKeyChanged is raised only after _minValuekey holds the new
            ' value.
            If Me._minValuekey = Value Then Exit Property
            Me._minValuekey = Value
            RaiseEvent MinValueKeyChanged(Me, Nothing)
        End Set
    End Property


    Private _minValuekey As String


    ''' <summary>
    ''' From here on, setters store the value without comparing it or raising events, so listeners
    ''' cannot see changes to these settings.
    ''' </summary>
    Public Property CustomInsideFileName() As String Implements IGaugeConfiguration.CustomInsideFileName
        Get
            Return Me._customInsideFileName
        End Get
        Set(ByVal Value As String)
            Me._customInsideFileName = Value
        End Set
    End Property

    Private _customInsideFileName As String

    Public Property MainValueLabelColor() As Color Implements IGaugeConfiguration.MainValueLabelColor
        Get
            Return Me._mainValueLabelColor
        End Get
        Set(ByVal Value As Color)
            Me._mainValueLabelColor = Value
        End Set
    End Property

    Private _mainValueLabelColor As Color

    ''' <summary>
    ''' A PointF structure, so an unset position reads as (0,0) rather than Nothing.
    ''' </summary>
    Public Property MainValueLabelPosition() As PointF Implements IGaugeConfiguration.MainValueLabelPosition
        Get
            Return Me._mainValueLabelPosition
        End Get
        Set(ByVal Value As PointF)
            Me._mainValueLabelPosition = Value
        End Set
    End Property

    Private _mainValueLabelPosition As PointF

    Public Property ShowMainValueLabel() As Boolean Implements IGaugeConfiguration.ShowMainValueLabel
        Get
            Return Me._showMainValueLabel
        End Get
        Set(ByVal Value As Boolean)
            Me._showMainValueLabel = Value
        End Set
    End Property

    Private _showMainValueLabel As Boolean

    Public Property MainValueLabelFormat() As String Implements IGaugeConfiguration.MainValueLabelFormat
        Get
            Return Me._mainValueLabelFormat
        End Get
        Set(ByVal Value As String)
            Me._mainValueLabelFormat = Value
        End Set
    End Property

    Private _mainValueLabelFormat As String

    ''' <summary>
    ''' An unset color is Color.Empty, the default value of the Color structure, not a visible
    ''' color.
    ''' </summary>
    Public Property BackgroundColor() As System.Drawing.Color Implements IGaugeConfiguration.BackgroundColor
        Get
            Return Me._backgroundColor
        End Get
        Set(ByVal Value As Color)
            Me._backgroundColor = Value
        End Set
    End Property

    Private _backgroundColor As Color
#End Region
#Region "NetGauge Report Wizard"
    ''' <summary>
    ''' Neither constructor assigns this property, so it reads as Gauge, the first member of
    ''' WizardTypeType, until it is set explicitly.
    ''' </summary>
    Friend Property WizardType As WizardTypeType

    ''' <summary>
    ''' Which wizard finished. Gauge comes first, so arguments that never set it count as the
    ''' gauge wizard's.
    ''' </summary>
    Friend Enum WizardTypeType
        Gauge
        Mapping
    End Enum
#End Region

End Class
