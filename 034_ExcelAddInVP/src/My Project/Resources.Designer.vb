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

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
      Get
        If Object.ReferenceEquals(resourceMan, Nothing) Then
          resourceMan = New Global.System.Resources.ResourceManager("ExcelAddInVP.Resources", GetType(Resources).Assembly)
        End If
        Return resourceMan
      End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Property Culture() As Global.System.Globalization.CultureInfo
      Get
        Return resourceCulture
      End Get
      Set(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
      End Set
    End Property

    Friend ReadOnly Property excel_logo() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("excel_logo", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property reference() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("reference", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property refresh() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("refresh", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property variable() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("variable", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property view_refresh() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("view_refresh", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property
  End Module
End Namespace
