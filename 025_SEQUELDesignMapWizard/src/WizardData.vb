' Holds every choice collected by the map wizard, from the source view and location fields through
' balloon text, marker rules and output options, for WizardDataToViewInfoTranslator to read. Most
' properties are plain storage, but three patterns matter. Changing the system, library or view
' raises SelectedViewChanged. The output name and location setters also assign My.Settings, and
' the matching fields start from My.Settings. The four marker lists are exposed read-only, so
' callers fill the instance's own collections, which the translator later reads. Dispose releases
' the system adaptor.
Imports SEQUEL.Common.Controls

Public Class WizardData
    Implements IDisposable

    ''' <summary>
    ''' Set by SystemName, LibraryName and ViewName when their value differs, and cleared only
    ''' through SelectedViewChanged. A caller must reset it after acting on the change, or it stays
    ''' True.
    ''' </summary>
    Private _selectedViewChanged As Boolean
    Private _systemName As String
    Private _libraryName As String
    Private _viewName As String

    ''' <summary>
    ''' Free text that may merge view fields; the translator parses each one into its own output
    ''' column (Addr, Lat, Lng).
    ''' </summary>
    Private _address As String
    Private _latitude As String
    Private _longitude As String

    ''' <summary>
    ''' Flags recording which balloon and marker options were switched on; they are stored as given,
    ''' with no side effects.
    ''' </summary>
    Private _changeBalloonText As Boolean
    Private _changeMoreText As Boolean
    Private _changeMarkerId As Boolean
    Private _changeMarkerSize As Boolean
    Private _changeMarkerColor As Boolean
    Private _changeMarkerImage As Boolean

    ''' <summary>
    ''' These become the Text, Label and Tab columns of the generated view. The balloon HTML is
    ''' parsed with the HTML keyword adaptor.
    ''' </summary>
    Private _balloonHtml As String
    Private _flyoverText As String
    Private _tabText As String

    ''' <summary>
    ''' Starts as the default marker until a caller picks another MarkerType.
    ''' </summary>
    Private _markerType As MarkerType = MarkerType.DefaultMarker
    ''' <summary>
    ''' Each marker option pairs the name of a view field, which the translator resolves against
    ''' OriginalView, with a list of conditions that map that field's values to a size, id, colour
    ''' or image.
    ''' </summary>
    Private _markerSizeField As String
    Private _markerSizeList As New MarkerSizeConditionCollection
    Private _markerIdField As String
    Private _markerIdList As New MarkerIdConditionCollection
    Private _markerColorField As String
    Private _markerColorList As New MarkerColorConditionCollection

    ''' <summary>
    ''' Initialisers read My.Settings when the instance is built, so these start from whatever the
    ''' settings hold at that moment, and the setters below keep updating them.
    ''' </summary>
    Private _customMarkerUrl As String = My.Settings.CustomMarkerURL
    Private _markerCustomField As String
    Private _markerCustomList As New MarkerCustomConditionCollection

    Private _newLibraryName As String = My.Settings.NewLibrary
    Private _newViewName As String = My.Settings.NewViewName

    ''' <summary>
    ''' Output choices; they are only stored, with no validation between them.
    ''' </summary>
    Private _createVPScript As Boolean
    Private _createSwiScript As Boolean
    Private _createXml As Boolean
    Private _ftpXmlFile As Boolean
    Private _ftpMapPage As Boolean
    Private _xmlFileLocation As String = My.Settings.XMLFileLocation
    Private _ftpServer As String = My.Settings.FTPServer
    Private _ftpUsername As String = My.Settings.FTPUserName
    ''' <summary>
    ''' The FTP password is held only in memory; unlike the server and user name, it is never
    ''' assigned to My.Settings.
    ''' </summary>
    Private _ftpPassword As String
    Private _ftpLocation As String
    Private _HtmlPage As String = My.Settings.HTMLPage
    Private _newScriptLibrary As String = My.Settings.NewScriptLibrary
    Private _newScriptName As String = My.Settings.NewScriptName
    Private _runScript As Boolean
    ''' <summary>
    ''' The view the wizard started from. The translator uses it as the template and to resolve
    ''' field names, so it must be set before translating.
    ''' </summary>
    Private _originalView As Data.SEQUELObject


    ''' <summary>
    ''' Owned by this instance: Dispose calls its Dispose and then drops the reference.
    ''' </summary>
    Private _systemAdaptor As iSeries.ISystemAdaptor

    Public Property OriginalView() As Data.SEQUELobject
        Get
            Return _originalView
        End Get
        Set(ByVal value As Data.SEQUELobject)
            _originalView = value
        End Set
    End Property

    Public Property SystemAdaptor() As iSeries.ISystemAdaptor
        Get
            Return _systemAdaptor
        End Get
        Set(ByVal value As iSeries.ISystemAdaptor)
            _systemAdaptor = value
        End Set
    End Property

    Public Property SystemName() As String
        Get
            Return _systemName
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so going from
            ' Nothing to an empty name does not mark the view as changed. Any real change sets the
            ' flag, and a later change back does not clear it.
            If _systemName <> value Then
                _systemName = value
                _selectedViewChanged = True
            End If
        End Set
    End Property

    Public Property LibraryName() As String
        Get
            Return _libraryName
        End Get
        Set(ByVal value As String)
            ' Changing the library also overwrites the new-library name through the field
            ' directly. That copy is not upper-cased and does not update My.Settings, so
            ' NewLibraryName must be set after LibraryName for its upper-cased value to stick.
            If _libraryName <> value Then
                _libraryName = value
                _selectedViewChanged = True
                _newLibraryName = value
            End If
        End Set
    End Property

    Public Property ViewName() As String
        Get
            Return _viewName
        End Get
        Set(ByVal value As String)
            ' Same change rule as SystemName; only the flag is affected, not the new view name.
            If _viewName <> value Then
                _viewName = value
                _selectedViewChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this only changes the flag; it never touches the system, library or view names.
    ''' </summary>
    Public Property SelectedViewChanged() As Boolean
        Get
            Return _selectedViewChanged
        End Get
        Set(ByVal value As Boolean)
            _selectedViewChanged = value
        End Set
    End Property

    Public Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal value As String)
            _address = value
        End Set
    End Property

    Public Property Longitude() As String
        Get
            Return _longitude
        End Get
        Set(ByVal value As String)
            _longitude = value
        End Set
    End Property

    Public Property Latitude() As String
        Get
            Return _latitude
        End Get
        Set(ByVal value As String)
            _latitude = value
        End Set
    End Property


    Public Property ChangeBalloonText() As Boolean
        Get
            Return _changeBalloonText
        End Get
        Set(ByVal value As Boolean)
            _changeBalloonText = value
        End Set
    End Property

    Public Property ChangeMoreText() As Boolean
        Get
            Return _changeMoreText
        End Get
        Set(ByVal value As Boolean)
            _changeMoreText = Value
        End Set
    End Property

    Public Property ChangeMarkerId() As Boolean
        Get
            Return _changeMarkerId
        End Get
        Set(ByVal value As Boolean)
            _changeMarkerId = value
        End Set
    End Property

    Public Property ChangeMarkerSize() As Boolean
        Get
            Return _changeMarkerSize
        End Get
        Set(ByVal value As Boolean)
            _changeMarkerSize = value
        End Set
    End Property

    Public Property ChangeMarkerColor() As Boolean
        Get
            Return _changeMarkerColor
        End Get
        Set(ByVal value As Boolean)
            _changeMarkerColor = value
        End Set
    End Property

    Public Property ChangeMarkerImage() As Boolean
        Get
            Return _changeMarkerImage
        End Get
        Set(ByVal value As Boolean)
            _changeMarkerImage = value
        End Set
    End Property

    Public Property BalloonHtml() As String
        Get
            Return _balloonHtml
        End Get
        Set(ByVal value As String)
            _balloonHtml = value
        End Set
    End Property

    Public Property FlyoverText() As String
        Get
            Return _flyoverText
        End Get
        Set(ByVal value As String)
            _flyoverText = value
        End Set
    End Property

    Public Property TabText() As String
        Get
            Return _tabText
        End Get
        Set(ByVal value As String)
            _tabText = value
        End Set
    End Property

    Public Property MarkerType() As MarkerType
        Get
            Return _markerType
        End Get
        Set(ByVal value As MarkerType)
            _markerType = value
        End Set
    End Property

    Public Property MarkerSizeField() As String
        Get
            Return _markerSizeField
        End Get
        Set(ByVal value As String)
            _markerSizeField = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only reference: the collection object is fixed for the instance's life, but items can
    ''' be added or removed through it. The same holds for the other three marker lists.
    ''' </summary>
    Public ReadOnly Property MarkerSizeList() As MarkerSizeConditionCollection
        Get
            Return _markerSizeList
        End Get
    End Property

    Public Property MarkerIdField() As String
        Get
            Return _markerIdField
        End Get
        Set(ByVal value As String)
            _markerIdField = value
        End Set
    End Property

    Public ReadOnly Property MarkerIdList() As MarkerIdConditionCollection
        Get
            Return _markerIdList
        End Get
    End Property

    Public Property MarkerColorField() As String
        Get
            Return _markerColorField
        End Get
        Set(ByVal value As String)
            _markerColorField = value
        End Set
    End Property

    Public ReadOnly Property MarkerColorList() As MarkerColorConditionCollection
        Get
            Return _markerColorList
        End Get
    End Property

    Public Property CustomMarkerUrl() As String
        Get
            Return _customMarkerUrl
        End Get
        Set(ByVal value As String)
            ' Nothing clears the field but leaves My.Settings holding the previous URL, so a later
            ' instance starts from that older value.
            If value Is Nothing Then
                _customMarkerUrl = Nothing
            Else
                _customMarkerUrl = value
                My.Settings.CustomMarkerURL = value.ToString
            End If
        End Set
    End Property

    Public Property MarkerCustomField() As String
        Get
            Return _markerCustomField
        End Get
        Set(ByVal value As String)
            _markerCustomField = value
        End Set
    End Property

    Public ReadOnly Property MarkerCustomList() As MarkerCustomConditionCollection
        Get
            Return _markerCustomList
        End Get
    End Property

    Public Property NewLibraryName() As String
        Get
            Return _newLibraryName
        End Get
        Set(ByVal value As String)
            ' Nothing becomes String.Empty, not Nothing, and leaves the setting untouched. Any
            ' other value is upper-cased with the application culture, so mylib becomes MYLIB in
            ' both the field and My.Settings.
            If value Is Nothing Then
                _newLibraryName = String.Empty
            Else
                _newLibraryName = value.ToUpper(My.Application.Culture)
                My.Settings.NewLibrary = _newLibraryName
            End If
        End Set
    End Property

    Public Property NewViewName() As String
        Get
            Return _newViewName
        End Get
        Set(ByVal value As String)
            ' Same rule as NewLibraryName: Nothing gives an empty name and does not update the
            ' setting.
            If value Is Nothing Then
                _newViewName = String.Empty
            Else
                _newViewName = value.ToUpper(My.Application.Culture)
                My.Settings.NewViewName = _newViewName
            End If
        End Set
    End Property

    Public Property CreateVPScript() As Boolean
        Get
            Return _createVPScript
        End Get
        Set(ByVal value As Boolean)
            _createVPScript = value
        End Set
    End Property

    Public Property CreateSwiScript() As Boolean
        Get
            Return _createSwiScript
        End Get
        Set(ByVal value As Boolean)
            _createSwiScript = value
        End Set
    End Property

    Public Property CreateXml() As Boolean
        Get
            Return _createXml
        End Get
        Set(ByVal value As Boolean)
            _createXml = value
        End Set
    End Property

    Public Property FtpXmlFile() As Boolean
        Get
            Return _ftpXmlFile
        End Get
        Set(ByVal value As Boolean)
            _ftpXmlFile = value
        End Set
    End Property

    Public Property FtpMapPage() As Boolean
        Get
            Return _ftpMapPage
        End Get
        Set(ByVal value As Boolean)
            _ftpMapPage = value
        End Set
    End Property

    Public Property XmlFileLocation() As String
        Get
            Return _xmlFileLocation
        End Get
        Set(ByVal value As String)
            ' Unlike the new-name setters, this one and the setters for FtpServer, FtpUserName,
            ' HtmlPage, NewScriptLibrary and NewScriptName assign My.Settings on every set,
            ' Nothing included, with no change of case.
            _xmlFileLocation = value
            My.Settings.XMLFileLocation = _xmlFileLocation
        End Set
    End Property

    Public Property FtpServer() As String
        Get
            Return _ftpServer
        End Get
        Set(ByVal value As String)
            _ftpServer = value
            My.Settings.FTPServer = _ftpServer
        End Set
    End Property

    Public Property FtpUserName() As String
        Get
            Return _ftpUsername
        End Get
        Set(ByVal value As String)
            _ftpUsername = value
            My.Settings.FTPUserName = _ftpUsername
        End Set
    End Property

    Public Property FtpPassword() As String
        Get
            Return _ftpPassword
        End Get
        Set(ByVal value As String)
            _ftpPassword = value
        End Set
    End Property

    Public Property FtpLocation() As String
        Get
            Return _ftpLocation
        End Get
        Set(ByVal value As String)
            _ftpLocation = value
        End Set
    End Property

    Public Property HtmlPage() As String
        Get
            Return _HtmlPage
        End Get
        Set(ByVal value As String)
            _HtmlPage = value
            My.Settings.HTMLPage = _HtmlPage
        End Set
    End Property

    Public Property NewScriptLibrary() As String
        Get
            Return _newScriptLibrary
        End Get
        Set(ByVal value As String)
            _newScriptLibrary = value
            My.Settings.NewScriptLibrary = _newScriptLibrary
        End Set
    End Property

    Public Property NewScriptName() As String
        Get
            Return _newScriptName
        End Get
        Set(ByVal value As String)
            _newScriptName = value
            My.Settings.NewScriptName = _newScriptName
        End Set
    End Property

    Public Property RunScript() As Boolean
        Get
            Return _runScript
        End Get
        Set(ByVal value As Boolean)
            _runScript = value
        End Set
    End Property

    ''' <summary>
    ''' disposing is True only when called from Dispose(). The class declares no finalizer, so the
    ''' False path runs only if a derived class calls it. OriginalView is just released, while the
    ''' adaptor is disposed; disposedValue makes a second call do nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _originalView = Nothing
                If _systemAdaptor IsNot Nothing Then
                    _systemAdaptor.Dispose()
                End If
                _systemAdaptor = Nothing
            End If

        End If
        ' Set outside the disposing check, so a call with False also counts as disposed and later
        ' calls skip cleanup.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
