Option Strict On
Option Explicit On

Namespace My.Resources

  '''<summary>
  '''  A strongly-typed resource class, for looking up localized strings, etc. The images are blank placeholders.
  '''</summary>
  <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
   Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
   Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
  Friend Module Resources

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
      Get
        If Object.ReferenceEquals(resourceMan, Nothing) Then
          resourceMan = New Global.System.Resources.ResourceManager("ViewPointNetGauge.Resources", GetType(Resources).Assembly)
        End If
        Return resourceMan
      End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Property Culture() As Global.System.Globalization.CultureInfo
      Get
        Return resourceCulture
      End Get
      Set(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
      End Set
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Auto.
    '''</summary>
    Friend ReadOnly Property AutoSelectValue() As String
      Get
        Return ResourceManager.GetString("AutoSelectValue", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Default.
    '''</summary>
    Friend ReadOnly Property DefaultColorName() As String
      Get
        Return ResourceManager.GetString("DefaultColorName", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The high value must be a number..
    '''</summary>
    Friend ReadOnly Property ExceptionHighValue() As String
      Get
        Return ResourceManager.GetString("ExceptionHighValue", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Choose an image from the list or browse for an image file..
    '''</summary>
    Friend ReadOnly Property ExceptionImageError() As String
      Get
        Return ResourceManager.GetString("ExceptionImageError", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The configuration is not a gauge configuration..
    '''</summary>
    Friend ReadOnly Property ExceptionInvalidConfigToGaugeConfig() As String
      Get
        Return ResourceManager.GetString("ExceptionInvalidConfigToGaugeConfig", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The low value must be a number..
    '''</summary>
    Friend ReadOnly Property ExceptionLowValue() As String
      Get
        Return ResourceManager.GetString("ExceptionLowValue", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The main value could not be converted to a number..
    '''</summary>
    Friend ReadOnly Property ExceptionMainValueConvert() As String
      Get
        Return ResourceManager.GetString("ExceptionMainValueConvert", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to A custom image gauge needs a numeric main value..
    '''</summary>
    Friend ReadOnly Property ExceptionMainValueNotNumeric() As String
      Get
        Return ResourceManager.GetString("ExceptionMainValueNotNumeric", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Format is the last step of the wizard..
    '''</summary>
    Friend ReadOnly Property ExceptionNextNotValid() As String
      Get
        Return ResourceManager.GetString("ExceptionNextNotValid", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The gauge has no configuration to load..
    '''</summary>
    Friend ReadOnly Property ExceptionOnLoadRequestedNull() As String
      Get
        Return ResourceManager.GetString("ExceptionOnLoadRequestedNull", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The gauge has no configuration to save..
    '''</summary>
    Friend ReadOnly Property ExceptionOnSaveRequestedNull() As String
      Get
        Return ResourceManager.GetString("ExceptionOnSaveRequestedNull", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Choose a color from the list..
    '''</summary>
    Friend ReadOnly Property ExceptionSelectColor() As String
      Get
        Return ResourceManager.GetString("ExceptionSelectColor", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Image.
    '''</summary>
    Friend ReadOnly Property ImageColorName() As String
      Get
        Return ResourceManager.GetString("ImageColorName", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Browse....
    '''</summary>
    Friend ReadOnly Property LabelBrowse() As String
      Get
        Return ResourceManager.GetString("LabelBrowse", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cancel.
    '''</summary>
    Friend ReadOnly Property LabelCancel() As String
      Get
        Return ResourceManager.GetString("LabelCancel", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to A label whose text is still its scale value is replaced when the label step changes..
    '''</summary>
    Friend ReadOnly Property LabelCustomLabelWarning() As String
      Get
        Return ResourceManager.GetString("LabelCustomLabelWarning", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Custom mask.
    '''</summary>
    Friend ReadOnly Property LabelCustomMask() As String
      Get
        Return ResourceManager.GetString("LabelCustomMask", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Decimals:.
    '''</summary>
    Friend ReadOnly Property LabelDecimal() As String
      Get
        Return ResourceManager.GetString("LabelDecimal", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Format:.
    '''</summary>
    Friend ReadOnly Property LabelFormat() As String
      Get
        Return ResourceManager.GetString("LabelFormat", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Image file:.
    '''</summary>
    Friend ReadOnly Property LabelImageFile() As String
      Get
        Return ResourceManager.GetString("LabelImageFile", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Inside color:.
    '''</summary>
    Friend ReadOnly Property LabelInsideColor() As String
      Get
        Return ResourceManager.GetString("LabelInsideColor", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Invalid Data.
    '''</summary>
    Friend ReadOnly Property LabelInvalidData() As String
      Get
        Return ResourceManager.GetString("LabelInvalidData", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to OK.
    '''</summary>
    Friend ReadOnly Property LabelOkay() As String
      Get
        Return ResourceManager.GetString("LabelOkay", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Stretch image.
    '''</summary>
    Friend ReadOnly Property LabelStretchImage() As String
      Get
        Return ResourceManager.GetString("LabelStretchImage", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Currency.
    '''</summary>
    Friend ReadOnly Property MainFormatCurrency() As String
      Get
        Return ResourceManager.GetString("MainFormatCurrency", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Custom.
    '''</summary>
    Friend ReadOnly Property MainFormatCustom() As String
      Get
        Return ResourceManager.GetString("MainFormatCustom", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Default.
    '''</summary>
    Friend ReadOnly Property MainFormatDefault() As String
      Get
        Return ResourceManager.GetString("MainFormatDefault", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Select a value in the grid.
    '''</summary>
    Friend ReadOnly Property SelectValueFromGrid() As String
      Get
        Return ResourceManager.GetString("SelectValueFromGrid", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Custom Image.
    '''</summary>
    Friend ReadOnly Property TitleCustomImageError() As String
      Get
        Return ResourceManager.GetString("TitleCustomImageError", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to File Load Error.
    '''</summary>
    Friend ReadOnly Property TitleFileLoadError() As String
      Get
        Return ResourceManager.GetString("TitleFileLoadError", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Gauge Labels.
    '''</summary>
    Friend ReadOnly Property TitleGaugeLabels() As String
      Get
        Return ResourceManager.GetString("TitleGaugeLabels", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Range Error.
    '''</summary>
    Friend ReadOnly Property TitleRangeError() As String
      Get
        Return ResourceManager.GetString("TitleRangeError", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The custom mask is not valid..
    '''</summary>
    Friend ReadOnly Property ToolTipCustomMaskInvalid() As String
      Get
        Return ResourceManager.GetString("ToolTipCustomMaskInvalid", resourceCulture)
      End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Enter Auto or a whole number of decimals from 0 to 99..
    '''</summary>
    Friend ReadOnly Property ToolTipDecimalsInvalid() As String
      Get
        Return ResourceManager.GetString("ToolTipDecimalsInvalid", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property blank() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("blank", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property green_semaphore() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("green_semaphore", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property red_semaphore() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("red_semaphore", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_green() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_green", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_off() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_off", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_on() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_on", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_red() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_red", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_red_yellow() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_red_yellow", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property trafficlight_yellow() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("trafficlight_yellow", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property yellow_semaphore() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("yellow_semaphore", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property
  End Module
End Namespace
