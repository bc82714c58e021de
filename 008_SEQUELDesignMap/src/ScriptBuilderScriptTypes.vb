''' <summary>
''' Defines the types of scripts available
''' </summary>
''' <remarks></remarks>
<Flags()>
Public Enum ScriptBuilderScriptTypes
    ''' <summary>
    ''' No script type was selected
    ''' </summary>
    ''' <remarks></remarks>
    None = 0
    ''' <summary>
    ''' A standard .Net script
    ''' </summary>
    ''' <remarks></remarks>
    Standard = 1
    ''' <summary>
    ''' A web interface script
    ''' </summary>
    ''' <remarks></remarks>
    WebInterface = 2
    ''' <summary>
    ''' A view point script
    ''' </summary>
    ''' <remarks></remarks>
    ViewPoint = 4
End Enum
