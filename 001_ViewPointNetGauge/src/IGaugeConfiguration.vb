''' <summary>
''' The settings of one gauge, as the gauge control, its stored configuration and the wizard's
''' result all carry them. Only the three value keys announce their changes.
''' </summary>
Friend Interface IGaugeConfiguration
    Property PropertyString() As String
    Property BorderShown() As Boolean
    Property GaugeStyleString() As String
    Property GaugeTypeString() As String
    Property MainValueKey() As String
    Property MaxValueKey() As String
    Property MinValueKey() As String
    Property CustomInsideFileName() As String
    Property MainValueLabelColor() As System.Drawing.Color
    Property MainValueLabelPosition() As System.Drawing.PointF
    Property ShowMainValueLabel() As Boolean
    Property MainValueLabelFormat() As String
    Property BackgroundColor() As System.Drawing.Color

    Event MainValueKeyChanged As EventHandler
    Event MaxValueKeyChanged As EventHandler
    Event MinValueKeyChanged As EventHandler
End Interface
