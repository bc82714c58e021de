Imports SEQUEL.Data

''' <summary>
''' A class for the script builder to easily pass information to the different aspects of the builder
''' </summary>
Public Interface IScriptBuilderInformation
    
    ''' <summary>
    ''' Gets/sets the script type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ScriptType() As ScriptBuilderScriptTypes

    ''' <summary>
    ''' Gets/sets the view library
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ViewLibrary() As String

    ''' <summary>
    ''' Gets/sets the view name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ViewName() As String

    ''' <summary>
    ''' Gets/sets the view object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ViewObject() As SEQUELobject

#Region "Web Interface"
    ''' <summary>
    ''' Gets/sets the xml file location
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property XmlFileLocation() As String

    ''' <summary>
    ''' Gets/sets whether an xml file should be created
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CreateXml() As Boolean

    ''' <summary>
    ''' Gets/sets the html page name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property HtmlPage() As String
#End Region

#Region "ViewPoint"
    ''' <summary>
    ''' Gets/sets whether a file should be ftp'ed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpFile() As Boolean

    ''' <summary>
    ''' Gets/sets whether the map page should be ftp'ed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpMapPage() As Boolean

    ''' <summary>
    ''' Gets/sets where the map file is located
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property MapPageLocation() As String

    ''' <summary>
    ''' Gets/sets the server that should be send files to
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpServer() As String

    ''' <summary>
    ''' Gets/sets the location on the server that files should be sent
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpLocation() As String

    ''' <summary>
    ''' Gets/sets the username that should be used to access the ftp server
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpUserName() As String

    ''' <summary>
    ''' Gets/sets the password the should be used to access the ftp server
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FtpPassword() As String
#End Region

End Interface
