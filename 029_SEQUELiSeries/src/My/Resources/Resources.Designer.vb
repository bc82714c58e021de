Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SEQUEL.iSeries.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field name required.
        '''</summary>
        Friend ReadOnly Property ExceptionFieldNull() As String
            Get
                Return ResourceManager.GetString("ExceptionFieldNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid type specified.
        '''</summary>
        Friend ReadOnly Property ExceptionInvalidArgument() As String
            Get
                Return ResourceManager.GetString("ExceptionInvalidArgument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Progress monitor required.
        '''</summary>
        Friend ReadOnly Property ExceptionMonitorNull() As String
            Get
                Return ResourceManager.GetString("ExceptionMonitorNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source object required.
        '''</summary>
        Friend ReadOnly Property ExceptionObjectNull() As String
            Get
                Return ResourceManager.GetString("ExceptionObjectNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Parent form required.
        '''</summary>
        Friend ReadOnly Property ExceptionParentForm() As String
            Get
                Return ResourceManager.GetString("ExceptionParentForm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error parsing SQL expression.
        '''</summary>
        Friend ReadOnly Property ExceptionParseSQLExpression() As String
            Get
                Return ResourceManager.GetString("ExceptionParseSQLExpression", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Avoid repeated force.
        '''</summary>
        Friend ReadOnly Property ExceptionRepeatForce() As String
            Get
                Return ResourceManager.GetString("ExceptionRepeatForce", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Scripts are not supported with this viewpoint.
        '''</summary>
        Friend ReadOnly Property ExceptionScriptBuilderNull() As String
            Get
                Return ResourceManager.GetString("ExceptionScriptBuilderNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Script file name required.
        '''</summary>
        Friend ReadOnly Property ExceptionScriptInformationNull() As String
            Get
                Return ResourceManager.GetString("ExceptionScriptInformationNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Could not find SelectBuilder assembly.
        '''</summary>
        Friend ReadOnly Property ExceptionSelectBuilderNotFound() As String
            Get
                Return ResourceManager.GetString("ExceptionSelectBuilderNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select field required.
        '''</summary>
        Friend ReadOnly Property ExceptionSelectFieldNull() As String
            Get
                Return ResourceManager.GetString("ExceptionSelectFieldNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System name required.
        '''</summary>
        Friend ReadOnly Property ExceptionSystemNull() As String
            Get
                Return ResourceManager.GetString("ExceptionSystemNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source or target required.
        '''</summary>
        Friend ReadOnly Property ExceptionTargetSourceNull() As String
            Get
                Return ResourceManager.GetString("ExceptionTargetSourceNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Viewpoints are not supported with this object.
        '''</summary>
        Friend ReadOnly Property ExceptionViewBuilderNull() As String
            Get
                Return ResourceManager.GetString("ExceptionViewBuilderNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View file name required.
        '''</summary>
        Friend ReadOnly Property ExceptionViewInformationNull() As String
            Get
                Return ResourceManager.GetString("ExceptionViewInformationNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Closing or updating this object requires a view object.
        '''</summary>
        Friend ReadOnly Property ExceptionViewRequired() As String
            Get
                Return ResourceManager.GetString("ExceptionViewRequired", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
