' Supports a gauge control with shared lookup lists, a value formatter, small value holders and a
' message box helper. Each list class builds its one shared instance on the first GetObject call,
' either from fixed entries, resource strings, or by reflecting over the static properties of
' Color or Palette. MainValueFormatter is handed to String.Format as an IFormatProvider. It sends
' format strings that start with "D", "C" or "U" to fixed-point, currency or Visual Basic mask
' formatting, and passes any other string to the value's own formatting. SemaphoreList and
' StoplightList return subsets of the shared CustomImageList, matched by image name.
' RtlAwareMessageBox adds right-to-left options before showing a standard message box.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Drawing
Imports SEQUEL.Common.Controls
Imports SEQUEL.Data

Friend Class CustomLabel
	
	' To retain info about normalization as separate values
	Private _scaleValue as Double
	Private _displayScaleValue as String
	Private _customLabel as String
	
	Public Sub New()
	End Sub
	
	''' <summary>
	''' The display text defaults to the scale value written in the current culture, so 0.5 shows as
	''' "0,5" under a culture that uses a comma as its decimal separator.
	''' </summary>
	Public Sub New(setScaleValue As Double, setCustomLabel As String)
		_scaleValue = setScaleValue
		_customLabel = setCustomLabel
		_displayScaleValue = _scaleValue.ToString(System.Globalization.CultureInfo.CurrentCulture)
	End Sub
	
	''' <summary>
	''' Use this overload when ScaleValue is normalized and the shown text must differ, for example
	''' ScaleValue 0.25 with a display value of "250".
	''' </summary>
	Public Sub New(setScaleValue As Double, setCustomLabel As String, setDisplayScaleValue As String)
		_scaleValue = setScaleValue
		_customLabel = setCustomLabel
		_displayScaleValue = setDisplayScaleValue
	End Sub
	
	''' <summary>
	''' Access the scale value which will be used to position the
	''' arrow in the extents of the associated tick.
	''' </summary>
	Public Property ScaleValue() as Double
		Get
			Return _scaleValue
		End Get
		Set
			_scaleValue = value
		End Set
	End Property
	
	''' <summary>
	''' Access a display value which represents the scale value.
	''' The DisplayScaleValue is used when the ScaleValue is
	''' a normalized version of what needs to be displayed.
	''' </summary>
	Public Property DisplayScaleValue() as String
		Get
			Return _displayScaleValue
		End Get
		Set
			_displayScaleValue = value
		End Set
	End Property
	
	''' <summary>
	''' Access customLabel text.
	''' </summary>
	Public Property CustomLabel() as String
		Get
			Return _customLabel
		End Get
		Set
			_customLabel = value
		End Set
	End Property
End Class

''' <summary>
''' Extend user in the designer. This object is a "singleton" (only
''' one exists) and is provided through the static GetObject method
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
Friend Class MainValueFormatter
	Implements IFormatProvider, ICustomFormatter
	''' <summary>
	''' Holds the shared instance. It is filled on the first GetObject call, and because the
	''' constructor is private that call is the only way to get an instance.
	''' </summary>
	Private Shared _formatter as MainValueFormatter
	
	''' <summary>
	''' Format strings are tested against these prefixes with StartsWith. The text after the prefix
	''' is a decimal count for "D" and "C", or a mask for "U".
	''' </summary>
	Public Const DEFAULT_FORMAT as String = "D"
	Public Const CURRENCY_FORMAT as String = "C"
	Public Const CUSTOM_FORMAT as String = "U"
	
	Private Sub New()
		' no public constructor
	End Sub
	
	Shared Function GetObject() as MainValueFormatter
		If _formatter Is Nothing Then
			_formatter = New MainValueFormatter()
		End If
		Return _formatter
	End Function
	
	''' <summary>
	''' Answering Me only for ICustomFormatter makes String.Format call Format below for each
	''' placeholder. Any other request gets Nothing, so the framework falls back to its defaults.
	''' </summary>
	Public Function GetFormat(formatType As Type) as Object Implements IFormatProvider.GetFormat
		Return If(formatType Is GetType(ICustomFormatter), Me, Nothing)
	End Function
	
	Function Format(formatString As String, argToBeFormatted As Object, formatProvider As IFormatProvider) as String Implements ICustomFormatter.Format
		
		' The IFormattable cast is kept for every fallback path. A value that is not IFormattable
		' falls back to a plain ToString with the format string ignored.
		Dim formattable as IFormattable = TryCast(argToBeFormatted, IFormattable)
		
		'   If string is null or empty or nothing matches return either formattabble value or ToString() since
		'   we do not have a MainValueFormatter
		If formatString Is Nothing OrElse (Not formatString.Trim().StartsWith(DEFAULT_FORMAT) AndAlso Not formatString.Trim().StartsWith(CURRENCY_FORMAT) AndAlso Not formatString.Trim().StartsWith(CUSTOM_FORMAT)) Then
			'   Sorry... can only process Double values
			Return If(formattable IsNot Nothing, formattable.ToString(formatString, formatProvider), argToBeFormatted.ToString())
			
		End If
		
		' Conversion to Double uses the current culture, so the string "1,5" parses as 1.5 in a
		' comma-decimal culture. Only FormatException and InvalidCastException fall back to
		' default formatting; any other exception from the conversion reaches the caller.
		Dim toBeFormatted as Double
		Try
			toBeFormatted = Convert.ToDouble(argToBeFormatted, CultureInfo.CurrentCulture)
		Catch fe as Exception When TypeOf fe Is FormatException OrElse TypeOf fe Is InvalidCastException
			Return If(formattable IsNot Nothing, formattable.ToString(formatString, formatProvider), argToBeFormatted.ToString())
		End Try
		
		' "D" is tested first, then "C", then "U". These tests do not trim, so " D2" passes the
		' trimmed check above, matches none of them, and ends at the fallback below.
		If formatString.StartsWith(DEFAULT_FORMAT) Then
			Return FormatDefault(formatString, toBeFormatted)
		ElseIf formatString.StartsWith(CURRENCY_FORMAT) Then
			Return FormatCurrency(formatString, toBeFormatted)
		ElseIf formatString.StartsWith(CUSTOM_FORMAT) Then
			Return FormatCustom(formatString, toBeFormatted)
		End If
		
		Return  If(formattable IsNot Nothing, formattable.ToString(formatString, formatProvider), argToBeFormatted.ToString())
	End Function
	
	Private Shared Function FormatDefault(formatString as String, toBeFormatted as Double) as String
		' Replace removes every "D", not only the prefix. "D3" becomes "3", which gives "{0:F3}",
		' so 1234.5 formats as "1234.500". "DX" leaves "X", which fails TryParse and uses plain
		' "{0:F}".
		formatString = formatString.Replace(DEFAULT_FORMAT, "")
		Dim decimalPlacesFormatString as String
		Dim decimalPlaces as Integer
		
		If String.IsNullOrEmpty(formatString) OrElse Not Integer.TryParse(formatString, decimalPlaces) Then
			decimalPlacesFormatString = "{0:F}"
		Else
			' The doubled braces are escapes, so a decimal count of 3 produces the literal format
			' item "{0:F3}".
			decimalPlacesFormatString = String.Format(CultureInfo.CurrentCulture, "{{0:F{0}}}", decimalPlaces)
		End If
		
		Return String.Format(CultureInfo.CurrentCulture, decimalPlacesFormatString, toBeFormatted)
	End Function
	
	Private Shared Function FormatCurrency(formatString as String, toBeFormatted as Double) as String
		' "C2" becomes "{0:C2}", so 5 formats as the culture's currency with two decimals. A bare
		' "C" uses the standard "c" specifier, which takes the culture's default number of
		' currency digits.
		formatString = formatString.Replace(CURRENCY_FORMAT, "")
		Dim decimalPlacesFormatString as String
		Dim decimalPlaces as Integer
		
		If String.IsNullOrEmpty(formatString) OrElse Not Integer.TryParse(formatString, decimalPlaces) Then
			decimalPlacesFormatString = "{0:c}"
		Else
			decimalPlacesFormatString = String.Format(CultureInfo.CurrentCulture, "{{0:C{0}}}", decimalPlaces)
		End If
		
		Return String.Format(CultureInfo.CurrentCulture, decimalPlacesFormatString, toBeFormatted)
	End Function
	
	Private Shared Function FormatCustom(formatString as String, toBeFormatted as Double) as String
		' Every "U" is removed, including any inside the mask, so "U#,##0.0" becomes "#,##0.0",
		' which turns 1234.56 into "1,234.6".
		formatString = formatString.Replace(CUSTOM_FORMAT, "")
		Try
			' Strings.Format is the Visual Basic Format function, which accepts named formats and
			' custom masks. A FormatException becomes the text "INVALID MASK" and is not passed to
			' the caller.
			Return Strings.Format(toBeFormatted, formatString)
		Catch fe as FormatException
			Return "INVALID MASK"
		End Try
	End Function
	
	''' <summary>
	''' Checks a mask by formatting the sample value 10000 and reporting only whether a
	''' FormatException was raised. The formatted text is thrown away, and other exceptions reach
	''' the caller.
	''' </summary>
	Shared Function IsValidCustomMask(customMask as String) as Boolean
		Dim candidate as Double = 10000D
		
		Try
			Strings.Format(candidate, customMask)
			Return True
		Catch fe as FormatException
			Return False
		End Try
	End Function
End Class

<System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
Friend Class ColorList
	Inherits List(Of ColorWrapper)
	Private Shared _colorList as ColorList
	
	Private Sub New()
		' Reflection returns Color's public properties. Only those of type Color are kept, which
		' are the named colors such as Red. Color.Empty is passed as the target of the static
		' getters. The list order follows the order reflection returns.
		For Each pi as System.Reflection.PropertyInfo in GetType(Color).GetProperties()
			Try
				If (pi.PropertyType.Name = "Color") Then
					Dim tempColor as Color = CType(pi.GetValue(Color.Empty, Nothing), Color)
					' Transparent is left out by name, so in the lists below the only transparent
					' entries are the special ones each constructor adds itself.
					If (tempColor.Name <> Color.Transparent.Name) Then
						Me.Add(New ColorWrapper(tempColor, tempColor.Name))
					End If
				End If
			Catch e as Exception
				Throw
			End Try
		Next
	End Sub
	
	Shared Function GetObject() as ColorList
		If _colorList Is Nothing Then
			_colorList = New ColorList()
		End If
		
		Return _colorList
	End Function
End Class

<System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
Friend Class ColorListWithDefault
	Inherits List(Of ColorWrapper)
	Private Shared _colorList as ColorListWithDefault
	Private Shared _defaultColor as ColorWrapper
	
	Private Sub New()
		' The default entry comes first at index 0. It uses Color.Transparent with a resource
		' name, and that is how it differs from the named colors that follow.
		Dim tempColorDW as ColorWrapper = New ColorWrapper(Color.Transparent, My.Resources.DefaultColorName)
		_defaultColor = tempColorDW
		Me.Add(tempColorDW)
		
		For Each pi as System.Reflection.PropertyInfo in GetType(Color).GetProperties()
			Try
				If (pi.PropertyType.Name = "Color") Then
					Dim tempColor as Color = CType(pi.GetValue(Color.Empty, Nothing), Color)
					If (tempColor.Name <> Color.Transparent.Name) Then
						Me.Add(New ColorWrapper(tempColor, tempColor.Name))
					End If
				End If
			Catch e as Exception
				Throw
			End Try
		Next
	End Sub
	
	Shared Function GetObject() as ColorListWithDefault
		If _colorList Is Nothing Then
			_colorList = New ColorListWithDefault()
		End If
		
		Return _colorList
	End Function
	
	''' <summary>
	''' _defaultColor is set only by the constructor, so calling GetObject first makes sure the list
	''' exists before the default entry is returned.
	''' </summary>
	Shared Function GetDefaultColor() as ColorWrapper
		If _defaultColor Is Nothing Then
			GetObject()
		End If
		Return _defaultColor
	End Function
	
End Class

<System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
Friend Class ColorListWithDefaultAndImage
	Inherits List(Of ColorWrapper)
	Private Shared _colorList as ColorListWithDefaultAndImage
	Private Shared _defaultColor as ColorWrapper
	Private Shared _imageColor as ColorWrapper
	
	Private Sub New()
		Dim tempColorDW as ColorWrapper = New ColorWrapper(Color.Transparent, My.Resources.DefaultColorName)
		_defaultColor = tempColorDW
		Me.Add(tempColorDW)
		
		For Each pi as System.Reflection.PropertyInfo in GetType(Color).GetProperties()
			Try
				If (pi.PropertyType.Name = "Color") Then
					Dim tempColor as Color = CType(pi.GetValue(Color.Empty, Nothing), Color)
					If (tempColor.Name <> Color.Transparent.Name) Then
						Me.Add(New ColorWrapper(tempColor, tempColor.Name))
					End If
				End If
			Catch e as Exception
				Throw
			End Try
		Next
		
		' The image entry is added last, after the named colors. It shares Color.Transparent with
		' the default entry, so only the wrapper instance or its name tells the two apart.
		Dim tempColorImg as ColorWrapper = New ColorWrapper(Color.Transparent, My.Resources.ImageColorName)
		_imageColor = tempColorImg
		Me.Add(tempColorImg)
	End Sub
	
	Shared Function GetObject() as ColorListWithDefaultAndImage
		If _colorList Is Nothing Then
			_colorList = New ColorListWithDefaultAndImage()
		End If
		
		Return _colorList
	End Function
	
	Shared Function GetDefaultColor() as ColorWrapper
		If _defaultColor Is Nothing Then
			GetObject()
		End If
		
		Return _defaultColor
	End Function
	
	Shared Function GetImageColor() as ColorWrapper
		If _imageColor Is Nothing Then
			GetObject()
		End If
		
		Return _imageColor
	End Function
End Class

Friend Class CustomImageList
	Inherits List(Of CustomImage)
	Private Shared _customImageList as CustomImageList
	
	Private Sub New()
		' SemaphoreList and StoplightList match on these names. Renaming an entry here drops it
		' from those sets. FindAll keeps the insertion order.
		Add(New CustomImage("GreenCheck", "Resource", True, My.Resources.green_semaphore))
		Add(New CustomImage("YellowExclamation", "Resource", True, My.Resources.yellow_semaphore))
		Add(New CustomImage("RedWarning", "Resource", True, My.Resources.red_semaphore))
		Add(New CustomImage("StoplightNone", "Resource", True, My.Resources.trafficlight_off))
		Add(New CustomImage("StoplightGreen", "Resource", True, My.Resources.trafficlight_green))
		Add(New CustomImage("StoplightYellow", "Resource", True, My.Resources.trafficlight_yellow))
		Add(New CustomImage("StoplightRed", "Resource", True, My.Resources.trafficlight_red))
		Add(New CustomImage("StoplightYellowRed", "Resource", True, My.Resources.trafficlight_red_yellow))
		Add(New CustomImage("StoplightAll", "Resource", True, My.Resources.trafficlight_on))
	End Sub
	
	Shared Function GetObject() as CustomImageList
		If _customImageList Is Nothing Then
			_customImageList = New CustomImageList()
		End If
		Return _customImageList
	End Function
	
	''' <summary>
	''' Each call returns a new list object. Any name other than "Semaphore" or "Stoplight",
	''' including Nothing, returns Nothing.
	''' </summary>
	Shared Function GetPredefinedList(listName as String) as IPredefinedCustomImages
		select Case listName
			case "Semaphore"
				return new SemaphoreList()
			case "Stoplight"
				return new StoplightList()
		case else
			Return Nothing
		end Select
	end Function
End Class

Friend Class MainValueFormatList
	Inherits List(Of String)
	Private Shared _MainValueFormats as MainValueFormatList
	
	Private Sub New()
		' The entries are resource strings in the order default, currency, custom, so a caller
		' that maps an index to a format depends on this order.
		Add(My.Resources.MainFormatDefault)
		Add(My.Resources.MainFormatCurrency)
		Add(My.Resources.MainFormatCustom)
	End Sub
	
	Shared Function GetObject() as MainValueFormatList
		If _MainValueFormats Is Nothing Then
			_MainValueFormats = New MainValueFormatList()
		End If
		Return _MainValueFormats
	End Function
End Class

Public Class MainValueFormatListNoCurrency
	Inherits List(Of String)
	Private Shared _MainValueFormats as MainValueFormatListNoCurrency
	
	''' <summary>
	''' Same as MainValueFormatList but without the currency entry, so the custom format moves to
	''' index 1.
	''' </summary>
	Private Sub New()
		Add(My.Resources.MainFormatDefault)
		Add(My.Resources.MainFormatCustom)
	End Sub
	
	Shared Function GetObject() as MainValueFormatListNoCurrency
		If _MainValueFormats Is Nothing Then
			_MainValueFormats = New MainValueFormatListNoCurrency()
		End If
		Return _MainValueFormats
	End Function
End Class

<System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
Friend Class PalatteTypeList
	Inherits List(Of ChartFX.WinForms.Gauge.Palette)
	Private Shared _palatteTypes as PalatteTypeList
	
	Private Sub New()
		' Keeps the properties of type Palette and reads each one with no target object. Any
		' exception is thrown again unchanged.
		For Each pi as System.Reflection.PropertyInfo in GetType(ChartFX.WinForms.Gauge.Palette).GetProperties()
			Try
				If (pi.PropertyType.Name = "Palette") Then
					Dim tempPalette as ChartFX.WinForms.Gauge.Palette = CType(pi.GetValue(CType(Nothing, ChartFX.WinForms.Gauge.Palette), Nothing), ChartFX.WinForms.Gauge.Palette)
					Me.Add(tempPalette)
				End If
			Catch e as Exception
				Throw
			End Try
		Next
	End Sub
	
	Shared Function GetObject() as PalatteTypeList
		If _palatteTypes Is Nothing Then
			_palatteTypes= New PalatteTypeList()
		End If
		
		Return _palatteTypes
	End Function
End Class

Public Class SemaphoreList
	Implements IPredefinedCustomImages
	
	Function GetList() as IList(Of CustomImage) Implements IPredefinedCustomImages.GetList
		' FindAll returns only the three semaphore images. They are copied into a new list, so
		' changes to the returned list leave the shared list as it is, although the CustomImage
		' objects themselves are shared.
		return New List(Of CustomImage)(CustomImageList.GetObject().FindAll(AddressOf FindImages))
	End Function
	
	Function FindImages(checkImage as CustomImage) as Boolean
		If checkImage is Nothing Then Return False
		IF (checkImage.ImageName = "GreenCheck" OrElse checkImage.ImageName = "YellowExclamation" OrElse checkImage.ImageName = "RedWarning") Then	
			Return True	
		Else
			Return False
		End If	
	End Function
End Class

Public Class StoplightList
	Implements IPredefinedCustomImages
	Function GetList() as IList(Of CustomImage) Implements IPredefinedCustomImages.GetList
		' Only the three single-lamp stoplight images match. StoplightNone, StoplightYellowRed and
		' StoplightAll stay out of this set.
		Dim matches as List(Of CustomImage) = New List(Of CustomImage)(CustomImageList.GetObject().FindAll(AddressOf FindImages))
		return matches
	End Function
	
	Private Function FindImages(testImage as CustomImage) as Boolean
		if (testImage isnot Nothing AndAlso (testImage.ImageName = "StoplightGreen" OrElse testImage.ImageName = "StoplightYellow" OrElse testImage.ImageName = "StoplightRed")) Then
			return true
		else
			return false
		End If
		
		
	End Function
End Class

Friend Class SummaryTypeList
	Inherits List(Of String)
	Private Shared _summaryTypes as SummaryTypeList
	
	Private Sub New()
		' Fixed summary names in this order. Callers may compare them as literal text, so a change
		' must match every place they are used.
		Add("Count")
		Add("Sum")
		Add("Avg")
		Add("Min")
		Add("Max")
	End Sub
	
	Shared Function GetObject() as SummaryTypeList
		If _summaryTypes Is Nothing Then
			_summaryTypes = New SummaryTypeList()
		End If
		Return _summaryTypes
	End Function
End Class

Friend Class RangeColor
	
	' Initialize the color to White which can be used to denote 
	' lack of setting
	'
	Private _lowValue as Double
	Private _highValue as Double
	Private _color as Color = Color.White
	
	Public Sub New()
	End Sub
	
	''' <summary>
	''' Both bounds are stored as given. Nothing here checks that the low value is not above the
	''' high value.
	''' </summary>
	Public Sub New(setLowValue as Double, setHighValue as Double, setColor as Color)
		_lowValue = setLowValue
		_highValue = setHighValue
		_color = setColor
	End Sub
	
	Public Property LowValue() as Double
		Get
			Return _lowValue
		End Get
		Set
			_lowValue = value
		End Set
	End Property
	
	Public Property HighValue() as Double
		Get
			Return _highValue
		End Get
		Set
			_highValue = value
		End Set
	End Property
	
	Public Property Color() as Color
		Get
			Return _color
		End Get
		Set
			_color = value
		End Set
	End Property
End Class

Friend Class RtlAwareMessageBox
	
	Private Sub New()
	End Sub
	
	''' <summary>
	''' The right-to-left flags are ORed into the options the caller passed, so any flags the caller
	''' set are kept.
	''' </summary>
	Public Shared Function Show(owner as IWin32Window, text as String, caption as String, buttons as MessageBoxButtons, icon as MessageBoxIcon, defaultButton as MessageBoxDefaultButton, options as MessageBoxOptions) as DialogResult
		If IsRightToLeft(owner)
			options = options Or MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign
		End If
		Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton, options)
	End Function
	
	Public Shared Function Show(owner as IntPtr, text as String, caption as String, buttons as MessageBoxButtons, icon as MessageBoxIcon, defaultButton as MessageBoxDefaultButton, options as MessageBoxOptions) as DialogResult
		' A raw window handle is wrapped and sent through the overload above, so the same
		' right-to-left rule applies.
		Return Show(New WindowWrapper(owner), text, caption, buttons, icon, defaultButton, options)
	End Function
	
	''' <summary>
	''' A Control owner uses its own RightToLeft setting, and only RightToLeft.Yes counts, so
	''' Inherit gives False. Any other owner, including Nothing, falls back to the current UI
	''' culture.
	''' </summary>
	Private Shared Function IsRightToLeft(owner as IWin32Window) as Boolean
		Dim ownerControl as Control = TryCast(owner, Control)
		If ownerControl IsNot Nothing
			Return ownerControl.RightToLeft = RightToLeft.Yes
		Else
			Return CultureInfo.CurrentUICulture.TextInfo.IsRightToLeft
		End If
	End Function
End Class
