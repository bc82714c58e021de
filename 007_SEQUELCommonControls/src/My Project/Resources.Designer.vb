Option Strict On
Option Explicit On

Namespace My.Resources

  '''<summary>
  '''  A strongly-typed resource class, for looking up localized strings, etc.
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
          resourceMan = New Global.System.Resources.ResourceManager("SEQUEL.Common.Controls.Resources", GetType(Resources).Assembly)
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
    '''  Looks up a localized string similar to monitorControl.
    '''</summary>
    Friend ReadOnly Property ExceptionMonitorNull() As String
      Get
        Return ResourceManager.GetString("ExceptionMonitorNull", resourceCulture)
      End Get
    End Property
  End Module
End Namespace
