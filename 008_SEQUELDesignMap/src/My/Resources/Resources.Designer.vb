Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SEQUEL.Design.Map.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Field can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionFieldNull() As String
            Get
                Return ResourceManager.GetString("ExceptionFieldNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Monitor can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionMonitorNull() As String
            Get
                Return ResourceManager.GetString("ExceptionMonitorNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Object can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionObjectNull() As String
            Get
                Return ResourceManager.GetString("ExceptionObjectNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Cannot parse SQL Expression. Thread: {0}, SQL Expression: {1}..
        ''' </summary>
        Friend ReadOnly Property ExceptionParseSQLExpression() As String
            Get
                Return ResourceManager.GetString("ExceptionParseSQLExpression", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Script builder can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionScriptBuilderNull() As String
            Get
                Return ResourceManager.GetString("ExceptionScriptBuilderNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Script information can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionScriptInformationNull() As String
            Get
                Return ResourceManager.GetString("ExceptionScriptInformationNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Count of view options is not the same as count of builders.
        '''Thread: {0}
        '''View Options: {1}
        '''Builders: {2}.
        ''' </summary>
        Friend ReadOnly Property ExceptionSelectBuilderNotFound() As String
            Get
                Return ResourceManager.GetString("ExceptionSelectBuilderNotFound", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Select field can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionSelectFieldNull() As String
            Get
                Return ResourceManager.GetString("ExceptionSelectFieldNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to View builder can not be null..
        ''' </summary>
        Friend ReadOnly Property ExceptionViewBuilderNull() As String
            Get
                Return ResourceManager.GetString("ExceptionViewBuilderNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to View information can not be null.
        ''' </summary>
        Friend ReadOnly Property ExceptionViewInformationNull() As String
            Get
                Return ResourceManager.GetString("ExceptionViewInformationNull", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to View must be provided to the builder..
        ''' </summary>
        Friend ReadOnly Property ExceptionViewRequired() As String
            Get
                Return ResourceManager.GetString("ExceptionViewRequired", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
