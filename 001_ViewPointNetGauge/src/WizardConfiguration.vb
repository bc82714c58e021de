' Holds the settings a gauge wizard collects and derives from them what the rest of the program
' reads. The value fields are strings that may hold numbers, the auto-select resource text or cell
' references, and the class adds keys, validity checks and a round-trippable format string for the
' main value. The image classes let a custom gauge pick a picture by value range. CustomImage
' loads its bitmap from the application's image list or from a file, CustomImageBaseItem loads it
' on the first read of Image, and CustomImageDoubleItem tests ranges inclusively. Choosing a style
' while GaugeType is Custom refills CustomImagesDouble from that style's predefined list.
Imports System.Globalization
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports ChartFX.WinForms.Gauge
Imports SEQUEL.Common.Controls
Imports SEQUEL.Data

Friend Class WizardConfiguration
#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' GaugeStyle's setter tests _gaugeType, the auto-implemented backing field of this property.
    ''' </summary>
    Public Property GaugeType() As ViewPointGauge.GaugeType = ViewPointGauge.GaugeType.Radial
    Private _gaugeStyle As String = "CircularBorder01"
    Public Property GaugeStyle() As String
        Get
            Return _gaugeStyle
        End Get
        Set(ByVal value As String)
            ' Only a real change of style triggers the refill, so assigning the same style keeps
            ' an edited image list; setting GaugeType to Custom afterwards does not refill the
            ' list by itself.
            If _gaugeStyle <> value Then
                _gaugeStyle = value
                If Me._gaugeType = ViewPointGauge.GaugeType.Custom Then
                    GetPredefinedList()
                End If
            End If
        End Set
    End Property

    Private Sub GetPredefinedList()

        Dim predefinedImages As IPredefinedCustomImages = CustomImageList.GetPredefinedList(GaugeStyle)

        ' The list is cleared even when the style has no predefined set, which leaves it empty.
        Me.CustomImagesDouble.Clear()
        If predefinedImages IsNot Nothing Then
            For Each item As CustomImage In predefinedImages.GetList
                ' New items keep LowValue and HighValue at 0, so each one matches only the value 0
                ' until its range is edited.
                Dim customImageItem As New CustomImageDoubleItem
                customImageItem.Image = item
                Me.CustomImagesDouble.Add(customImageItem)
            Next
        End If

    End Sub

    Public Property MainValue() As String = My.Resources.SelectValueFromGrid
    Public ReadOnly Property MainValueKey() As String
        Get
            ' Unlike the Min and Max keys, this key always appends the type, even for a numeric
            ' main value.
            Return String.Format(CultureInfo.CurrentCulture, "{0}:{1}", MainValue, MainValueType)
        End Get
    End Property
    Public Property MainValueActual() As Double
    Public Property MainValueValid() As Boolean
    Public Function IsMainValueMultipleCells() As Boolean
        Return IsCellRangeMultipleCells(MainValue)
    End Function
    Public Function IsMainValueValid() As Boolean
        ' A numeric literal is valid on its own; any other text falls back to MainValueValid,
        ' which nothing in this class sets.
        If IsNumeric(MainValue) Then
            Return True
        End If
        Return MainValueValid
    End Function
    Public Function IsMaxValueValid() As Boolean
        If IsNumeric(MaxValue) Then
            If IsNumeric(MinValue) Then
                ' When both bounds are numeric the order must be strict: Min 10 with Max 10 fails,
                ' and Min 5 with Max 10 passes.
                If CDbl(MinValue) < CDbl(MaxValue) Then
                    Return True
                End If
                Return False
            End If
            Return True
        End If
        ' The auto-select text matches regardless of case; any other non-numeric text, such as a
        ' cell reference, falls back to the stored flag.
        If MaxValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            Return True
        End If
        Return MaxValueValid
    End Function
    Public Function IsMinValueValid() As Boolean
        If IsNumeric(MinValue) Then
            If IsNumeric(MaxValue) Then
                ' This is the same strict check as in IsMaxValueValid, so a pair of numeric bounds
                ' gets the same verdict from either side.
                If CDbl(MinValue) < CDbl(MaxValue) Then
                    Return True
                End If
                Return False
            End If
            Return True
        End If
        If MinValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
            Return True
        End If
        Return MinValueValid
    End Function
    Private Shared Function IsValidSEQUELString(ByVal checkString As String) As Boolean
        ' Exactly one colon is expected. "a/b/c:1|2|3|4" splits into a three-part slash prefix and
        ' four numeric pipe-separated parts and passes, while "a/b:1|2|3|4" fails on the prefix
        ' count.
        Dim sepString() As String = checkString.Split(New Char() {":"c})
        If sepString.Length = 2 Then
            Dim typeString() As String = sepString(0).Split(New Char() {"/"c})
            If typeString.Length = 3 Then
                Dim coordinateString() As String = sepString(1).Split(New Char() {"|"c})
                If coordinateString.Length = 4 AndAlso _
                   IsNumeric(coordinateString(0)) AndAlso _
                   IsNumeric(coordinateString(1)) AndAlso _
                   IsNumeric(coordinateString(2)) AndAlso _
                   IsNumeric(coordinateString(3)) Then

                    Return True
                End If
            End If
        End If
        Return False
    End Function
    Public Function IsMaxValueMultipleCells() As Boolean
        Return IsCellRangeMultipleCells(MaxValue)
    End Function
    Public Function IsMinValueMultipleCells() As Boolean
        Return IsCellRangeMultipleCells(MinValue)
    End Function
    Private Shared Function IsCellRangeMultipleCells(ByVal cellRange As String) As Boolean
        If cellRange IsNot Nothing Then
            If cellRange.Contains(":") Then
                ' Only the text after the last colon is read, as four pipe-separated fields
                ' compared in pairs: "x:1|2|1|2" names one cell and gives False, and "x:1|2|3|2"
                ' differs in the first field of each pair and gives True. Any other field count,
                ' or a string without a colon, gives False.
                Dim addressString As String = cellRange.Substring(cellRange.LastIndexOf(":") + 1)
                Dim addressSplit() As String = addressString.Split("|"c)
                If addressSplit.Length = 4 Then
                    If addressSplit(0) <> addressSplit(2) OrElse
                      addressSplit(1) <> addressSplit(3) Then
                        Return True
                    End If
                    Return False
                End If
                Return False
            End If
            Return False
        End If
        Return False
    End Function
    Public Property MainValueType() As String
    Public Property MinValue() As String = My.Resources.AutoSelectValue
    Public ReadOnly Property MinValueKey() As String
        Get
            ' Auto-select text and numeric literals are returned unchanged; only other text, taken
            ' as a reference, gets a colon and its type appended.
            If Not MinValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                If Not IsNumeric(MinValue) Then
                    Return String.Format(CultureInfo.CurrentCulture, "{0}:{1}", MinValue, MinValueType)
                End If
            End If
            Return MinValue
        End Get
    End Property
    Public Property MinValueActual() As Double
        Get
            ' A numeric MinValue always wins over what was stored through the setter, so the
            ' stored value only counts when MinValue is not a number.
            If IsNumeric(MinValue) Then
                Return CDbl(MinValue)
            End If
            Return _minValueActual
        End Get
        Set(ByVal Value As Double)
            _minValueActual = Value
        End Set
    End Property
    Private _minValueActual As Double
    Public Property MinValueValid() As Boolean
    Public Property MinValueType() As String
    Public Property MaxValue() As String = My.Resources.AutoSelectValue
    Public ReadOnly Property MaxValueKey() As String
        Get
            If Not MaxValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) Then
                If Not IsNumeric(MaxValue) Then
                    Return String.Format(CultureInfo.CurrentCulture, "{0}:{1}", MaxValue, MaxValueType)
                End If
            End If
            Return MaxValue
        End Get
    End Property
    Public Property MaxValueActual() As Double
        Get
            ' As with MinValueActual, a numeric MaxValue overrides the stored value.
            If IsNumeric(MaxValue) Then
                Return CDbl(MaxValue)
            End If
            Return _maxValueActual
        End Get
        Set(ByVal Value As Double)
            _maxValueActual = Value
        End Set
    End Property
    Private _maxValueActual As Double
    Public Property MaxValueValid() As Boolean
    Public Property MaxValueType() As String
    Public Property ShowMainValue() As Boolean
    Public Property ShowMainValueColor() As System.Drawing.Color = SystemColors.ControlText
    Public Property ShowMainValuePosition() As New PointF(0.5F, 0.75F)
    Public Function GetMainValueFormatString() As String
        Dim decimalPlaces As Integer
        ' Decimals holds either an integer string or the auto-select text; when the parse fails,
        ' no precision digits are written.
        Dim decimalCheck As Boolean = Integer.TryParse(Decimals, decimalPlaces)
        If decimalCheck AndAlso decimalPlaces > 99 Then
            ' Clip to 99 (the maximim it can be)
            decimalPlaces = 99
        End If
        ' The doubled braces produce literal braces around a format item. Currency with Decimals
        ' "2" gives "{0:C2}" and with auto decimals gives "{0:C}". Custom writes U followed by the
        ' mask, and any other format uses D the same way Currency uses C.
        Select Case _mainValueFormat
            Case My.Resources.MainFormatCurrency
                If Not decimalCheck Then
                    Return String.Format(CultureInfo.CurrentCulture, "{{0:{0}}}", "C")
                End If
                Return String.Format(CultureInfo.CurrentCulture, "{{0:{0}{1}}}", "C", decimalPlaces)
            Case My.Resources.MainFormatCustom
                ' The Custom case reads the private _customMask, which only
                ' SetMainValueFormatStringCustom sets, not the public CustomMask property.
                Return String.Format(CultureInfo.CurrentCulture, "{{0:{0}{1}}}", "U", _customMask)
            Case Else
                If Not decimalCheck Then
                    Return String.Format(CultureInfo.CurrentCulture, "{{0:{0}}}", "D")
                End If
                Return String.Format(CultureInfo.CurrentCulture, "{{0:{0}{1}}}", "D", decimalPlaces)
        End Select

    End Function
    ''' <summary>
    ''' Reverses GetMainValueFormatString by parsing a stored format item back into MainValueFormat,
    ''' Decimals and the custom mask; empty input or text without a colon changes nothing.
    ''' </summary>
    Public Sub SetMainValueFormatString(ByVal formatString As String)
        If Not String.IsNullOrEmpty(formatString) Then
            Dim colonLocation As Integer = formatString.IndexOf(":")
            If colonLocation > -1 Then
                ' Only leave the part after the first colon
                formatString = formatString.Substring(colonLocation + 1)

                ' Only the text before the first colon is removed, so a mask containing colons
                ' survives. "{0:D3}" becomes "D3}"; the D branch also requires the closing brace,
                ' while the C and U branches do not, and any other first letter leaves the
                ' settings unchanged.
                If formatString.StartsWith("D") AndAlso formatString.EndsWith("}") Then
                    SetMainValueFormatStringDefault(formatString)
                ElseIf formatString.StartsWith("C") Then
                    SetMainValueFormatStringCurrency(formatString)
                ElseIf formatString.StartsWith("U") Then
                    SetMainValueFormatStringCustom(formatString)
                End If
            End If
        End If
    End Sub
    Public Property MainValueFormat() As String
        Get
            Return _mainValueFormat
        End Get
        Set(ByVal value As String)
            _mainValueFormat = value
        End Set
    End Property
    Public Property Decimals() As String
        Get
            Return _decimals
        End Get
        Set(ByVal value As String)
            _decimals = value
        End Set
    End Property

    Private _mainValueFormat As String = My.Resources.MainFormatDefault
    Private _decimals As String = My.Resources.AutoSelectValue
    ''' <summary>
    ''' The format is reset to the default with auto decimals, and then the characters between the
    ''' leading letter and the last character are read: "D3}" gives "3", "D}" (length 2) keeps auto,
    ''' and non-integer text also keeps auto.
    ''' </summary>
    Private Sub SetMainValueFormatStringDefault(ByVal formatString As String)
        Me._mainValueFormat = My.Resources.MainFormatDefault
        Me._decimals = My.Resources.AutoSelectValue
        Dim tempDecimals As Integer
        If formatString.Length > 2 Then
            If Int32.TryParse(formatString.Substring(1, formatString.Length - 2), tempDecimals) Then
                Me._decimals = tempDecimals.ToString(CultureInfo.CurrentCulture)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parsing works as in the default case, so "C2}" sets Currency with decimals "2".
    ''' </summary>
    Private Sub SetMainValueFormatStringCurrency(ByVal formatString As String)
        Me._mainValueFormat = My.Resources.MainFormatCurrency
        Me._decimals = My.Resources.AutoSelectValue
        Dim tempDecimals As Integer
        If formatString.Length > 2 Then
            If Int32.TryParse(formatString.Substring(1, formatString.Length - 2), tempDecimals) Then
                Me._decimals = tempDecimals.ToString(CultureInfo.CurrentCulture)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Everything between U and the last character becomes the mask: "U0.00}" gives "0.00", and
    ''' "U}" gives an empty mask.
    ''' </summary>
    Private Sub SetMainValueFormatStringCustom(ByVal formatString As String)
        Me._mainValueFormat = My.Resources.MainFormatCustom
        Me._customMask = ""
        If formatString.Length > 2 Then
            Me._customMask = formatString.Substring(1, formatString.Length - 2)
        End If
    End Sub

    Public Property CustomMask() As String = ""
    Public Property ShowGaugeReferenceBar() As Boolean = True
    Public Property ShowLabels() As Boolean = True
    Public Property LabelStep() As String = My.Resources.AutoSelectValue
    Public Property LabelStepValid() As Boolean = True
    Public Property CustomLabels() As CustomLabelCollection = New CustomLabelCollection()
    Public Property RangeColors() As New List(Of RangeColor)
    Public Property NeedleColorMatchesRangeColor() As Boolean
    Public Property ColorScheme() As Palette = Palette.Default

    Public Property CustomBorderColor() As ColorWrapper = ColorListWithDefault.GetDefaultColor()
    Public Property CustomInsideColor() As ColorWrapper = ColorListWithDefaultAndImage.GetDefaultColor()
    Public Property CustomInsideFile() As String = ""
    Public Property CustomInsideImage() As BitmapImage
    Public Property StretchInsideImage() As Boolean = True

    Public Property CustomIndicatorColor() As ColorWrapper = ColorListWithDefault.GetDefaultColor()
    Public Property CustomCapColor() As ColorWrapper = ColorListWithDefault.GetDefaultColor()

    Public Property NumberOfSegments() As Integer = 5
    ''' <summary>
    ''' The default segment colour is the first list entry whose DisplayName equals "Green",
    ''' compared case-sensitively.
    ''' </summary>
    Public Property SegmentColor() As ColorWrapper = ColorListWithDefault.GetObject.Find(AddressOf SearchForGreen)
    Private Shared Function SearchForGreen(ByVal s As ColorWrapper) As Boolean
        If s.DisplayName = "Green" Then Return True
        Return False
    End Function

    Public Property ShowBorder() As Boolean = True
    Public Property UnlitTransparency() As Byte = 15

    ''' <summary>
    ''' GetPredefinedList refills this list from GaugeStyle when the gauge type is Custom.
    ''' </summary>
    Public Property CustomImagesDouble() As CustomImageItemCollection(Of Double) = New CustomImageItemCollection(Of Double)()
    ''' <summary>
    ''' Gives callers a new item typed as the interface, with no image and both range ends at 0.
    ''' </summary>
    Public Shared Function GetNewCustomImageDoubleItem() As ICustomImageItem(Of Double)
        Return New CustomImageDoubleItem
    End Function

    Public Property BackgroundColor() As ColorWrapper = ColorListWithDefault.GetDefaultColor()
    Public Property ShowExternalBorder() As Boolean

#End Region

End Class

''' <summary>
''' Names one gauge picture that comes either from the application's image list (IsResourceImage) or
''' from a file path, and holds its bitmap once LoadImage has run. Equality depends on name and
''' source, not on the bitmap.
''' </summary>
<Serializable()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CustomImage
    Implements IDisposable

#Region " Constructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal setImageName As String, ByVal setImageLocation As String, ByVal setIsResourceImage As Boolean, ByVal setBitmap As Bitmap)
        _imageName = setImageName
        _imageLocation = setImageLocation
        _isResourceImage = setIsResourceImage
        _bitmap = setBitmap
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' XmlSerializer writes only public members, so this Friend property is not written; a
    ''' deserialized instance has no bitmap until LoadImage runs.
    ''' </summary>
    Friend Property Bitmap() As Bitmap
        Get
            Return _bitmap
        End Get
        Set(ByVal Value As Bitmap)
            _bitmap = Value
        End Set
    End Property
    Private _bitmap As Bitmap

    Public Property ImageLocation() As String
        Get
            Return _imageLocation
        End Get
        Set(ByVal Value As String)
            _imageLocation = Value
        End Set
    End Property
    Private _imageLocation As String

    Public Property ImageName() As String
        Get
            Return _imageName
        End Get
        Set(ByVal Value As String)
            _imageName = Value
        End Set
    End Property
    Private _imageName As String

    Public Property IsResourceImage() As Boolean
        Get
            Return _isResourceImage
        End Get
        Set(ByVal Value As Boolean)
            _isResourceImage = Value
        End Set
    End Property
    Private _isResourceImage As Boolean

    Public ReadOnly Property GridItem() As CustomImage
        Get
            Return Me
        End Get
    End Property
#End Region

#Region " Methods "
    Public Sub LoadImage()
        ' A resource image shares the list's bitmap rather than copying it, which is why Dispose
        ' leaves such bitmaps alone.
        If Me.IsResourceImage Then
            ' Locate the image
            Dim resourceImage As CustomImage = CustomImageList.GetObject.Find(AddressOf findImageName)
            If resourceImage IsNot Nothing Then
                _bitmap = resourceImage.Bitmap
            Else
                ' A resource name that is not in the list throws instead of leaving the bitmap
                ' empty.
                Throw New ArgumentOutOfRangeException("Select image is not part of the application.")
            End If
        Else
            ' Verify the image hasn't been moved
            If File.Exists(_imageLocation) Then
                ' The file image is copied into a new Bitmap and the original is disposed at once,
                ' because Image.FromFile keeps the file locked while the image lives; the name is
                ' then refreshed from the file name.
                Using fileImage As Image = Image.FromFile(_imageLocation)
                    _bitmap = New Bitmap(fileImage)
                End Using
                _imageName = Path.GetFileNameWithoutExtension(_imageLocation)
            Else
                ' A missing file throws, and the message shows the stored name rather than the
                ' path.
                Throw New FileNotFoundException(String.Format(CultureInfo.CurrentCulture, "File {0} was not found.  Please check the file and try again.", _imageName))
            End If
        End If
    End Sub

    Private Function findImageName(ByVal customImage As CustomImage) As Boolean
        ' List entries match by ImageName only, using ordinary case-sensitive string equality.
        If customImage.ImageName = Me._imageName Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region " Overrides "
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim checkCustomImage As CustomImage = TryCast(obj, CustomImage)
        If checkCustomImage IsNot Nothing Then
            ' Two images are equal when their source kind and name agree, whatever their bitmaps
            ' or locations; an argument that is not a CustomImage falls back to reference
            ' equality.
            If (checkCustomImage.IsResourceImage = Me.IsResourceImage) And (checkCustomImage.ImageName = Me.ImageName) Then
                Return True
            Else
                Return False
            End If
        Else
            Return MyBase.Equals(obj)
        End If
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' Hashing the name alone stays consistent with Equals, since equal images always have
        ' equal names.
        Return (Me.ImageName.GetHashCode)
    End Function
    Public Overrides Function ToString() As String
        Return Me._imageName
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only file bitmaps belong to this object; resource bitmaps are shared with the image
            ' list, and disposing them would break other users.
            If disposing Then
                ' dispose managed state (managed objects).
                If Me._bitmap IsNot Nothing AndAlso Not Me._isResourceImage Then
                    Me._bitmap.Dispose()
                End If
            End If
        End If
        ' The flag is set even on the non-disposing path, so a later Dispose(True) does nothing.
        Me.disposedValue = True
    End Sub

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' Pairs a picture with a LowValue–HighValue range of T, and derived types decide how a value is
''' tested against that range. XmlInclude lets XML serialization of this base type write and read
''' CustomImageDoubleItem instances.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
<Serializable()> _
<XmlInclude(GetType(CustomImageDoubleItem))> _
Public MustInherit Class CustomImageBaseItem(Of T)
    Implements ICustomImageItem(Of T)
    Implements ICustomImageFileItem
#Region " Constructors "
    Protected Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property HighValue() As T Implements ICustomImageItem(Of T).HighValue
    Public Property Image() As CustomImage Implements ICustomImageItem(Of T).Image, ICustomImageFileItem.Image
        Get
            ' Verify image is loaded
            If _image IsNot Nothing AndAlso _image.Bitmap Is Nothing Then
                ' Reading Image loads a missing bitmap, so a freshly deserialized item gets its
                ' picture on first access; any exception from LoadImage surfaces from this getter.
                _image.LoadImage()
            End If
            Return Me._image
        End Get
        Set(ByVal Value As CustomImage)
            Me._image = Value
        End Set
    End Property
    Private _image As CustomImage
    Public ReadOnly Property Bitmap() As Bitmap Implements ICustomImageFileItem.Bitmap
        Get
            ' Without an image, a blank resource bitmap is returned. With one, its current bitmap
            ' is returned without calling LoadImage, so it may be Nothing until Image has been
            ' read.
            If Me._image Is Nothing Then
                Return My.Resources.blank
            Else
                Return Me._image.Bitmap
            End If
        End Get
    End Property
    Public Property LowValue() As T Implements ICustomImageItem(Of T).LowValue
#End Region

#Region " Abstract Functions and Sub(s) "
    Public MustOverride Function IsInRange(ByVal checkValue As T) As Boolean Implements ICustomImageItem(Of T).IsInRange
#End Region

End Class

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CustomImageDoubleItem
    Inherits CustomImageBaseItem(Of Double)

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Public Functions and Sub(s) "
    Public Overrides Function IsInRange(ByVal checkValue As Double) As Boolean
        Dim inrange As Boolean = False
        ' Both ends are inclusive: with LowValue 0 and HighValue 10, both 0 and 10 are in range
        ' and 10.5 is not. NaN is never in range, and a range whose low end is above its high end
        ' matches nothing.
        If Me.LowValue <= checkValue And checkValue <= Me.HighValue Then
            inrange = True
        End If
        Return inrange
    End Function
#End Region
End Class

''' <summary>
''' Order matters in this list, because CustomImageDoubleControl shows the first item whose range
''' matches.
''' </summary>
<Serializable()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CustomImageItemCollection(Of T)
    Inherits List(Of CustomImageBaseItem(Of T))

End Class
