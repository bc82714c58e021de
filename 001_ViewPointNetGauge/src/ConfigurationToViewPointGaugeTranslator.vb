' Applies a GaugeConfiguration to a ViewPointGauge control through one shared translator instance.
' Translate moves the work onto the control's UI thread and then runs InnerTranslate.
' InnerTranslate shows the configured gauge type and moves the labels onto it, sets the border,
' background and main value label, and imports the serialized property string through one of two
' adaptors. It then applies either the named border or character style and inside image, or, for
' the custom type, the custom image properties. The style-matching predicates read the
' configuration stored in a field, so that field must be set before any style step runs.
Imports ChartFX.WinForms.Gauge
Imports SEQUEL.Common.Controls

Friend Class ConfigurationToViewPointGaugeTranslator
    Implements ITranslator(Of GaugeConfiguration, ViewPointGauge)

#Region "Fields private"
    ''' <summary>
    ''' The single shared instance returned by GetTranslator; it is created on the first call and
    ''' reused by all later calls.
    ''' </summary>
    Private Shared _translator As ConfigurationToViewPointGaugeTranslator
    ''' <summary>
    ''' The configuration of the current translation. It is kept here because Array.Exists
    ''' predicates receive only the array element, so the Find*Style functions read the style name
    ''' from this field instead of from a parameter.
    ''' </summary>
    Private _configuration As GaugeConfiguration
    ''' <summary>
    ''' Turns PropertyString into property values on the standard gauge controls; it is used for the
    ''' radial, horizontal, vertical and digital types.
    ''' </summary>
    Private _adaptor As IPropertyAdaptor(Of BaseGauge)
    ''' <summary>
    ''' Turns PropertyString into values on the custom image control's CustomImages collection.
    ''' </summary>
    Private _customImageAdaptor As CustomImagesPropertyAdaptor(Of Double) = New CustomImagesPropertyAdaptor(Of Double)()
#End Region

#Region "Constuctor"
    ''' <summary>
    ''' The constructor is private so that instances come only from GetTranslator.
    ''' </summary>
    Private Sub New()
        _adaptor = New BaseGaugePropertyAdaptor()
    End Sub

    Friend Shared Function GetTranslator() As ConfigurationToViewPointGaugeTranslator
        If _translator Is Nothing Then
            _translator = New ConfigurationToViewPointGaugeTranslator()
        End If
        Return _translator
    End Function
#End Region

#Region "Methods public"
    ''' <summary>
    ''' A ViewPointGauge is a control, so changing it from a worker thread must go through Invoke.
    ''' Invoke runs InnerTranslate on the owning thread and blocks the caller until it finishes.
    ''' </summary>
    Public Sub Translate(ByVal fromConfiguration As GaugeConfiguration, ByVal toGauge As ViewPointGauge) Implements ITranslator(Of GaugeConfiguration, ViewPointGauge).Translate
        If toGauge.InvokeRequired Then
            toGauge.Invoke(New translateDelegate(AddressOf InnerTranslate), fromConfiguration, toGauge)
        Else
            InnerTranslate(fromConfiguration, toGauge)
        End If
    End Sub
#End Region

#Region "Methods private"
    Private Sub InnerTranslate(ByVal fromConfiguration As GaugeConfiguration, ByVal toGauge As ViewPointGauge)
        ' This must come first because the Find*Style predicates, reached later through
        ' SetupGaugeStyle, compare built-in style names against this field.
        _configuration = fromConfiguration
        SetVisibleGauge(fromConfiguration, toGauge)
        SetupSetConfiguration(fromConfiguration, toGauge)
        SetupMainValueLabel(fromConfiguration, toGauge)
        ImportProperties(fromConfiguration, toGauge)
        ' Custom gauges have no built-in border or character style and no inside image, so they
        ' take only the custom image path.
        If fromConfiguration.GaugeType = ViewPointGauge.GaugeType.Custom Then
            SetupCustomImages(fromConfiguration, toGauge)
        Else
            SetupGaugeStyle(fromConfiguration, toGauge)
            SetImages(fromConfiguration, toGauge)
        End If
    End Sub

    Private Shared Sub SetVisibleGauge(ByRef fromConfiguration As GaugeConfiguration, ByVal toGauge As ViewPointGauge)
        ' Every gauge control is hidden first so that only the configured type ends up visible.
        ' For a type not listed below, all controls stay hidden and both labels keep their
        ' previous parent.
        toGauge.SetGaugeVisibility(False)
        Select Case fromConfiguration.GaugeType
            Case ViewPointGauge.GaugeType.Radial
                toGauge.RadialGauge.Visible = True
                ' The value and invalid-data labels are reparented onto whichever control is
                ' shown, so they draw on top of it and move with it.
                toGauge.MainValueLabel.Parent = toGauge.RadialGauge
                toGauge.InvalidDataLabel.Parent = toGauge.RadialGauge
            Case ViewPointGauge.GaugeType.Horizontal
                toGauge.HorizontalGauge.Visible = True
                toGauge.MainValueLabel.Parent = toGauge.HorizontalGauge
                toGauge.InvalidDataLabel.Parent = toGauge.HorizontalGauge
            Case ViewPointGauge.GaugeType.Vertical
                toGauge.VerticalGauge.Visible = True
                toGauge.MainValueLabel.Parent = toGauge.VerticalGauge
                toGauge.InvalidDataLabel.Parent = toGauge.VerticalGauge
            Case ViewPointGauge.GaugeType.Digital
                toGauge.DigitalGauge.Visible = True
                toGauge.MainValueLabel.Parent = toGauge.DigitalGauge
                toGauge.InvalidDataLabel.Parent = toGauge.DigitalGauge
            Case ViewPointGauge.GaugeType.Custom
                toGauge.CustomImage.Visible = True
                toGauge.MainValueLabel.Parent = toGauge.CustomImage
                toGauge.InvalidDataLabel.Parent = toGauge.CustomImage
        End Select
    End Sub

    Private Shared Sub SetupSetConfiguration(ByRef fromConfiguration As GaugeConfiguration, ByRef toGauge As ViewPointGauge)

        ' Fixed3D is used when a border is requested and None otherwise.
        If fromConfiguration.BorderShown Then
            toGauge.BorderStyle = BorderStyle.Fixed3D
        Else
            toGauge.BorderStyle = BorderStyle.None
        End If
        toGauge.BackColor = fromConfiguration.BackgroundColor
    End Sub

    Private Shared Sub SetupMainValueLabel(ByRef fromConfiguration As GaugeConfiguration, ByRef toGauge As ViewPointGauge)
        With toGauge.MainValueLabel
            .Visible = fromConfiguration.ShowMainValueLabel
            .RelativePosition = fromConfiguration.MainValueLabelPosition
            .ForeColor = fromConfiguration.MainValueLabelColor
            ' BringToFront keeps the label above the visible gauge's other children, and
            ' Invalidate forces a repaint with the new position and colour.
            .BringToFront()
            .Invalidate()
        End With
    End Sub

    Private Shared Sub SetImages(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        ' CustomInsideFileName names an image file to show inside a standard gauge; when it is
        ' empty, any existing images are removed.
        Dim imageFileName As String = configuration.CustomInsideFileName
        Dim sizeToFit As Boolean
        If Not String.IsNullOrEmpty(imageFileName) Then
            Dim currentGauge As BaseGauge = gauge.CurrentGauge
            If  currentGauge IsNot Nothing Then
                If currentGauge.Images.Count > 0 Then
                    ' The new image copies the centered mode of the image it replaces. For
                    ' example, if the current first image is Center, the loaded file is also
                    ' Center; with no previous image, or any other mode, it gets Normal.
                    If currentGauge.Images(0).SizeMode = ImageSizeMode.Center Then
                        sizeToFit = True
                    End If
                    ' Old images are disposed and cleared before the file is checked, so a missing
                    ' file leaves the gauge with no image at all.
                    ClearImages(currentGauge)
                End If
                If System.IO.File.Exists(imageFileName) Then
                    ' Image.FromFile keeps the file open until the image is disposed, which is one
                    ' reason ClearImages disposes images before dropping them.
                    Dim gaugeImage As New BitmapImage(Image.FromFile(imageFileName))
                    If sizeToFit Then
                        gaugeImage.SizeMode = ImageSizeMode.Center
                    Else
                        gaugeImage.SizeMode = ImageSizeMode.Normal
                    End If
                    currentGauge.Images.Add(gaugeImage)
                End If
            End If
        Else
            Dim currentGauge As BaseGauge = gauge.CurrentGauge
            If  currentGauge IsNot Nothing Then
                ClearImages(currentGauge)
            End If
        End If
    End Sub

    Private Shared Sub ClearImages(ByVal currentGauge As BaseGauge)
        ' Each image that implements IDisposable is released before the collection is cleared, so
        ' no undisposed image handles remain after the images are replaced.
        For index As Integer = 0 To currentGauge.Images.Count - 1
            Dim disposableImage As IDisposable = TryCast(currentGauge.Images(index), IDisposable)
            If disposableImage IsNot Nothing Then
                disposableImage.Dispose()
            End If
        Next
        currentGauge.Images.Clear()
    End Sub

    Private Sub SetupGaugeStyle(ByRef fromConfiguration As GaugeConfiguration, ByRef toGauge As ViewPointGauge)
        Select Case fromConfiguration.GaugeType
            Case ViewPointGauge.GaugeType.Radial
                SetTickMarksRadial(fromConfiguration, toGauge)
            Case ViewPointGauge.GaugeType.Horizontal
                SetTickMarksHorizontal(fromConfiguration, toGauge)
            Case ViewPointGauge.GaugeType.Vertical
                SetTickMarksVertical(fromConfiguration, toGauge)
            Case ViewPointGauge.GaugeType.Digital
                SetDigitalProperties(fromConfiguration, toGauge)
            ' Custom falls here, although InnerTranslate only calls this method for the other
            ' types.
            Case Else
                Return
        End Select
    End Sub

    Private Sub ImportProperties(ByRef fromConfiguration As GaugeConfiguration, ByRef toGauge As ViewPointGauge)
        ' An empty or Nothing PropertyString leaves the gauge's current property values unchanged.
        If Not String.IsNullOrEmpty(fromConfiguration.PropertyString) Then
            Select Case fromConfiguration.GaugeType
                Case ViewPointGauge.GaugeType.Radial, ViewPointGauge.GaugeType.Horizontal, ViewPointGauge.GaugeType.Vertical, ViewPointGauge.GaugeType.Digital
                    ImportGaugeProperties(fromConfiguration, toGauge.CurrentGauge)
                Case ViewPointGauge.GaugeType.Custom
                    ImportCustomImageProperties(fromConfiguration, toGauge)
            End Select
        End If
    End Sub

    Private Sub ImportGaugeProperties(ByRef fromConfiguration As GaugeConfiguration, ByRef currentGauge As BaseGauge)
        ' The adaptor writes the parsed values onto whichever standard gauge CurrentGauge returns,
        ' which is the one just made visible.
        _adaptor.StringToClass(fromConfiguration.PropertyString, currentGauge)
    End Sub

    Private Sub ImportCustomImageProperties(ByRef fromConfiguration As GaugeConfiguration, ByRef toGauge As ViewPointGauge)
        With toGauge.CustomImage
            _customImageAdaptor.StringToClass(fromConfiguration.PropertyString, .CustomImages)
        End With
    End Sub

    Private Sub SetTickMarksHorizontal(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        Dim horizontalGauge As HorizontalGauge = gauge.HorizontalGauge
        If horizontalGauge IsNot Nothing Then
            SetBorderHorizontal(configuration, horizontalGauge)
        End If
    End Sub

    Private Sub SetBorderHorizontal(ByRef configuration As GaugeConfiguration, ByVal horizontalGauge As HorizontalGauge)
        With horizontalGauge.Border
            ' With no style name the border keeps its current style.
            If configuration.GaugeStyleString IsNot Nothing Then
                ' The cast below runs only when a built-in style has a matching name, ignoring
                ' letter case. For example, a name that differs from a built-in name only in
                ' capitals passes, while an unknown name leaves the border unchanged.
                If Array.Exists(Of LinearBorderStyle)(LinearBorderStyle.GetBuiltInStyles, AddressOf FindLinearGaugeStyle) Then
                    .Style = CType(configuration.GaugeStyleString, LinearBorderStyle)
                End If
            End If
        End With
    End Sub

    Private Function FindLinearGaugeStyle(ByVal selectStyle As LinearBorderStyle) As Boolean
        ' This compares against the field _configuration, not a parameter, so it gives correct
        ' results only after InnerTranslate has stored the current configuration. The comparison
        ' ignores case and follows the current culture.
        If String.Compare(selectStyle.Name, _configuration.GaugeStyleString, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetTickMarksRadial(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        Dim radialGauge As RadialGauge = gauge.RadialGauge
        If radialGauge IsNot Nothing Then
            SetBorderRadial(configuration, radialGauge)
        End If
    End Sub

    Private Function FindRadialGaugeStyle(ByVal selectStyle As RadialBorderStyle) As Boolean
        ' This matches the radial built-in style names the same way FindLinearGaugeStyle matches
        ' linear ones, again reading the shared _configuration field.
        If String.Compare(selectStyle.Name, _configuration.GaugeStyleString, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetBorderRadial(ByRef fromConfiguration As GaugeConfiguration, ByVal radialGauge As RadialGauge)
        With radialGauge.Border
            If fromConfiguration.GaugeStyleString IsNot Nothing Then
                ' The radial gauge uses RadialBorderStyle names, so a linear style name finds no
                ' match here and leaves the border unchanged.
                If Array.Exists(Of RadialBorderStyle)(RadialBorderStyle.GetBuiltInStyles, AddressOf FindRadialGaugeStyle) Then
                    .Style = CType(fromConfiguration.GaugeStyleString, RadialBorderStyle)
                End If
            End If
        End With
    End Sub

    Private Sub SetTickMarksVertical(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        Dim verticalGauge As VerticalGauge = gauge.VerticalGauge
        If verticalGauge IsNot Nothing Then
            SetBordersVertical(configuration, verticalGauge)
        End If
    End Sub

    Private Sub SetBordersVertical(ByRef configuration As GaugeConfiguration, ByVal verticalGauge As VerticalGauge)
        With verticalGauge.Border
            If configuration.GaugeStyleString IsNot Nothing Then
                ' Vertical gauges share the linear border styles and the predicate used for
                ' horizontal gauges.
                If Array.Exists(Of LinearBorderStyle)(LinearBorderStyle.GetBuiltInStyles, AddressOf FindLinearGaugeStyle) Then
                    .Style = CType(configuration.GaugeStyleString, LinearBorderStyle)
                End If
            End If
        End With
    End Sub

    Private Sub SetDigitalProperties(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        Dim digitalPanel As DigitalPanel = gauge.DigitalGauge
        If digitalPanel IsNot Nothing Then
            With digitalPanel
                ' Unlike the border methods, this has no Nothing check. A Nothing style name
                ' compares unequal to every non-null built-in name, so in practice no style is
                ' assigned.
                If Array.Exists(Of DigitalCharacterStyle)(DigitalCharacterStyle.GetBuiltInStyles, AddressOf FindDigitalCharacterStyle) Then
                    .Appearance.Style = CType(configuration.GaugeStyleString, DigitalCharacterStyle)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' This matches digital character style names case-insensitively against the shared
    ''' configuration's style string.
    ''' </summary>
    Private Function FindDigitalCharacterStyle(ByVal selectStyle As DigitalCharacterStyle) As Boolean
        If String.Compare(selectStyle.Name, _configuration.GaugeStyleString, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetupCustomImages(ByRef configuration As GaugeConfiguration, ByRef gauge As ViewPointGauge)
        ' The custom image properties are applied only when PropertyString has content; otherwise
        ' the custom images are left as they are.
        If Not String.IsNullOrEmpty(configuration.PropertyString) Then
            With gauge.CustomImage
                _customImageAdaptor.StringToClass(configuration.PropertyString, .CustomImages)
            End With
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Has the same signature as InnerTranslate so that Control.Invoke can call it with the
    ''' configuration and gauge as its arguments.
    ''' </summary>
    Private Delegate Sub translateDelegate(ByVal fromConfiguration As GaugeConfiguration, ByVal toGauge As ViewPointGauge)
End Class
