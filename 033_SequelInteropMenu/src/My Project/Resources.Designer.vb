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
          resourceMan = New Global.System.Resources.ResourceManager("Sequel.InteropMenu.Resources", GetType(Resources).Assembly)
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

    Friend ReadOnly Property AutoJoin() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("AutoJoin", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Copy() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Copy", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Cut() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Cut", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property DBFile() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("DBFile", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property DataMarkers() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("DataMarkers", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Display() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Display", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Display_in_Excel() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Display_in_Excel", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Display_in_PDF() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Display_in_PDF", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property DownArrow() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("DownArrow", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property EditLib() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("EditLib", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Email() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Email", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property ExpressionEditor() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("ExpressionEditor", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Find() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Find", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property FindFields_Files() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("FindFields_Files", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property FindNext() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("FindNext", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Font() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Font", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property FormatSQL() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("FormatSQL", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property IFS_File() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("IFS_File", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Layout() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Layout", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Open() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Open", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property PCFile() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("PCFile", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Paste() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Paste", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property PhysicalFile() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("PhysicalFile", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Print() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Print", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Print_SQL() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Print_SQL", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Remote_DB_Table() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Remote_DB_Table", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property SEQUELScript() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("SEQUELScript", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Save() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Save", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property System_i_Output() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("System_i_Output", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property UpArrow() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("UpArrow", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property ViewBuilder() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("ViewBuilder", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Wizard() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Wizard", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property

    Friend ReadOnly Property Wizard1() As System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("Wizard1", resourceCulture), System.Drawing.Bitmap)
      End Get
    End Property
  End Module
End Namespace
