Imports SEQUEL.Data

''' <summary>
''' What the script builder is given to build a map script from
''' </summary>
Public Class ScriptBuilderInformation
    Implements IScriptBuilderInformation

    ''' <summary>
    ''' ScriptType is a set of flags. MapScriptBuilder.GetCommandBuilders adds the standard, web
    ''' interface and ViewPoint builders, in that order, for each bit that is set. For example,
    ''' Standard Or ViewPoint gives two builders, and no bits give a script with no statements.
    ''' </summary>
    Private _scriptType As ScriptBuilderScriptTypes
    Private _viewLibrary As String
    Private _viewName As String
    Private _viewObject As SEQUELobject
    Private _xmlFileLocation As String
    Private _createXml As Boolean
    Private _htmlPage As String
    Private _ftpFile As Boolean
    Private _ftpMapPage As Boolean
    Private _mapPageLocation As String
    Private _ftpServer As String
    Private _ftpLocation As String
    Private _ftpUserName As String
    Private _ftpPassword As String

    Public Property ScriptType() As ScriptBuilderScriptTypes Implements IScriptBuilderInformation.ScriptType
        Get
            Return _scriptType
        End Get
        Set(ByVal value As ScriptBuilderScriptTypes)
            _scriptType = value
        End Set
    End Property

    ''' <summary>
    ''' ViewLibrary and ViewName must both be non-empty, or MapScriptBuilder.BuildView throws
    ''' ArgumentException. They fill the {0}/{1} of the EXECUTE VIEW command and of the comment
    ''' line.
    ''' </summary>
    Public Property ViewLibrary() As String Implements IScriptBuilderInformation.ViewLibrary
        Get
            Return _viewLibrary
        End Get
        Set(ByVal value As String)
            _viewLibrary = value
        End Set
    End Property

    Public Property ViewName() As String Implements IScriptBuilderInformation.ViewName
        Get
            Return _viewName
        End Get
        Set(ByVal value As String)
            _viewName = value
        End Set
    End Property

    Public Property ViewObject() As SEQUELobject Implements IScriptBuilderInformation.ViewObject
        Get
            Return _viewObject
        End Get
        Set(ByVal value As SEQUELobject)
            _viewObject = value
        End Set
    End Property

    ''' <summary>
    ''' Becomes the quoted TOSTMF of the run command and the stream file of the first FTP step. It
    ''' is read only when CreateXml is set.
    ''' </summary>
    Public Property XmlFileLocation() As String Implements IScriptBuilderInformation.XmlFileLocation
        Get
            Return _xmlFileLocation
        End Get
        Set(ByVal value As String)
            _xmlFileLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Gates both the run command and the XML transfer, so FtpFile has no effect while this is
    ''' False.
    ''' </summary>
    Public Property CreateXml() As Boolean Implements IScriptBuilderInformation.CreateXml
        Get
            Return _createXml
        End Get
        Set(ByVal value As Boolean)
            _createXml = value
        End Set
    End Property

    ''' <summary>
    ''' The page that the web interface and ViewPoint commands open. For ViewPoint, "START " is put
    ''' in front of it before quoting.
    ''' </summary>
    Public Property HtmlPage() As String Implements IScriptBuilderInformation.HtmlPage
        Get
            Return _htmlPage
        End Get
        Set(ByVal value As String)
            _htmlPage = value
        End Set
    End Property

    Public Property FtpFile() As Boolean Implements IScriptBuilderInformation.FtpFile
        Get
            Return _ftpFile
        End Get
        Set(ByVal value As Boolean)
            _ftpFile = value
        End Set
    End Property

    ''' <summary>
    ''' Sends MapPageLocation whether or not CreateXml is set. With FtpFile and FtpMapPage both set,
    ''' two FTPSTMF commands follow the run command, the XML file first.
    ''' </summary>
    Public Property FtpMapPage() As Boolean Implements IScriptBuilderInformation.FtpMapPage
        Get
            Return _ftpMapPage
        End Get
        Set(ByVal value As Boolean)
            _ftpMapPage = value
        End Set
    End Property

    Public Property MapPageLocation() As String Implements IScriptBuilderInformation.MapPageLocation
        Get
            Return _mapPageLocation
        End Get
        Set(ByVal value As String)
            _mapPageLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Each FTP value is wrapped in single quotes with inner quotes doubled, and Nothing becomes an
    ''' empty quoted value. For example, ab'c becomes 'ab''c'.
    ''' </summary>
    Public Property FtpServer() As String Implements IScriptBuilderInformation.FtpServer
        Get
            Return _ftpServer
        End Get
        Set(ByVal value As String)
            _ftpServer = value
        End Set
    End Property

    Public Property FtpLocation() As String Implements IScriptBuilderInformation.FtpLocation
        Get
            Return _ftpLocation
        End Get
        Set(ByVal value As String)
            _ftpLocation = value
        End Set
    End Property

    Public Property FtpUserName() As String Implements IScriptBuilderInformation.FtpUserName
        Get
            Return _ftpUserName
        End Get
        Set(ByVal value As String)
            _ftpUserName = value
        End Set
    End Property

    Public Property FtpPassword() As String Implements IScriptBuilderInformation.FtpPassword
        Get
            Return _ftpPassword
        End Get
        Set(ByVal value As String)
            _ftpPassword = value
        End Set
    End Property

End Class
