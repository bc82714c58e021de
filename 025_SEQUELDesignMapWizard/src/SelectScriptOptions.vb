' Provides a wizard page as a WinForms user control that collects an XML file path on the remote
' system's IFS, an HTML page location, a server, a user name, a password and an FTP location. Each
' text box's TextChanged handler writes the new text back through any data binding on the matching
' property, then raises that property's change event. Only the XML path is validated: the host
' must assign SystemInfo first, and validation runs again when the control is constructed, when
' SystemInfo or XmlFile is set, on Validating, on visibility change and after browsing. The
' Set*Visible methods collapse split-container panels and record flags, and isValid consults the
' XML flag.
Imports SEQUEL.Common.Utilities
Imports SEQUEL.iSeries

Public Class SelectScriptOptions

    ''' <summary>
    ''' Obtained from SystemFactory in the constructor and used both for the IFS directory checks
    ''' and for the save dialog.
    ''' </summary>
    Private _systemAdaptor As ISystemAdaptor
    ''' <summary>
    ''' Remains Nothing until the host assigns SystemInfo, and while it is Nothing the XML path is
    ''' always judged invalid.
    ''' </summary>
    Private _systemInfo As ISystemInfo
    ''' <summary>
    ''' The True default does not last: the constructor's ValidateXMLFile call runs before
    ''' SystemInfo can be assigned, so it sets this to False.
    ''' </summary>
    Private _isXMLFileValid As Boolean = True

    ''' <summary>
    ''' Raised with a status message just before the IFS browse dialog opens; ShowFree is always
    ''' raised afterwards.
    ''' </summary>
    Public Event ShowBusy As EventHandler(Of MessageEventArgs)
    Public Event ShowFree As EventHandler

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        XmlFileLabel.Text = My.Resources.LabelXMLFile
        HtmlPageLabel.Text = My.Resources.LabelPageLocation
        ServerLabel.Text = My.Resources.LabelServer
        UserNameLabel.Text = My.Resources.LabelUserName
        PasswordLabel.Text = My.Resources.LabelPassword
        BrowseButton.Text = My.Resources.ButtonBrowse

        _systemAdaptor = SystemFactory.GetSystemAdaptor()
        ' At this point _systemInfo is still Nothing, so the path is marked invalid and the
        ' XMLFileInvalid indicator is shown until SystemInfo is assigned.
        ValidateXMLFile()
    End Sub

    Public ReadOnly Property InitialControl() As Control
        Get
            Return XmlFileText
        End Get
    End Property

    Public Property SystemInfo() As ISystemInfo
        Get
            Return _systemInfo
        End Get
        Set(ByVal value As ISystemInfo)
            _systemInfo = value
            ' Assigning a system is what can clear the invalid flag, because the current path is
            ' then checked against that system.
            ValidateXMLFile()
        End Set
    End Property

    ''' <summary>
    ''' Only the XML path affects the result, and only while its section is shown; after
    ''' SetXmlFileVisible(False) this returns True whatever the path is.
    ''' </summary>
    Public Function isValid() As Boolean
        Dim retval As Boolean = True

        If _xmlFileVisible AndAlso Not _isXMLFileValid Then
            retval = False
        End If

        Return retval
    End Function

#Region "XmlFile Property"

    Public Property XmlFile() As String
        Get
            If XmlFileText IsNot Nothing Then
                Return XmlFileText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If XmlFileText IsNot Nothing Then
                XmlFileText.Text = value
                ' Setting the value from code validates at once, because the Validating event only
                ' fires when the user leaves the box.
                ValidateXMLFile()
            End If
        End Set
    End Property

    Public Event XmlFileChanged As EventHandler

    ''' <summary>
    ''' WriteValue pushes the text into the bound source before XmlFileChanged handlers run, so they
    ''' already see the updated source value.
    ''' </summary>
    Protected Sub OnXmlFileChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("XmlFile")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent XmlFileChanged(Me, e)
    End Sub

    Private Sub XmlFileText_TextChanged(sender As Object, e As System.EventArgs) Handles XmlFileText.TextChanged
        OnXmlFileChanged(e)
    End Sub

    Private Sub XmlFileText_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles XmlFileText.Validating
        ValidateXMLFile()
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        'TextBoxes are usually validated on the OnValidating event, however, if the TextBox is visible=false
        'is can never be validated. This throws off the call to EnableWizardButtons in the wizard. In order to 
        'make sure the XmlFile validation works correctly, we manually post a call to validate the XmlFileText
        'whenever the UserControl is shown or hidden
        MyBase.OnVisibleChanged(e)
        ValidateXMLFile()
    End Sub

    ''' <summary>
    ''' Traced cases: "/a/b.xml" is not a directory and starts with "/", and its first and last
    ''' slashes differ, so "/a" must be an existing directory. "/b.xml" has one slash and needs only
    ''' the not-a-directory check. "b.xml" fails because it lacks the leading slash.
    ''' </summary>
    Private Sub ValidateXMLFile()
        _isXMLFileValid = True

        If _systemInfo Is Nothing OrElse _systemAdaptor Is Nothing Then
            _isXMLFileValid = False
        Else
            Dim ifsFile As String = XmlFileText.Text
            ' A path that is itself a directory cannot serve as the output file, and a path that
            ' is not absolute is rejected too.
            If _systemAdaptor.IfsObjectIsDir(_systemInfo, ifsFile) OrElse Not ifsFile.StartsWith("/") Then
                _isXMLFileValid = False
            ElseIf ifsFile.IndexOf("/") <> ifsFile.LastIndexOf("/") Then
                Dim directory As String = ifsFile.Substring(0, ifsFile.LastIndexOf("/"))
                If Not _systemAdaptor.IfsObjectIsDir(_systemInfo, directory) Then
                    _isXMLFileValid = False
                End If
            End If
        End If

        ' The indicator mirrors the flag, so it stays visible while SystemInfo is unset.
        XMLFileInvalid.Visible = Not _isXMLFileValid
    End Sub

    Private Sub ShowBrowseDialog(ByVal systemInfo As ISystemInfo)
        Dim ifsFile As String = XmlFileText.Text
        ' The dialog starts from the current text and is filtered to .xml files; the help keyword
        ' for this control is passed as an integer.
        Dim res As DialogResult = _systemAdaptor.ShowSaveIfsDialog(systemInfo, ifsFile, "XML File (*.xml)|*.xml", Nothing, CInt(HelpProvider1.GetHelpKeyword(Me)), Me)
        If res = Windows.Forms.DialogResult.OK Then
            ' The extension check ignores case, so "/lib/OUT.XML" stays as it is, while "/lib/out
            ' " is trimmed and becomes "/lib/out.xml".
            If Not ifsFile.EndsWith(".xml", StringComparison.CurrentCultureIgnoreCase) Then
                ifsFile = String.Format(My.Application.Culture, "{0}.xml", ifsFile.Trim())
            End If
            ' This assignment fires TextChanged, so the binding write-back and XmlFileChanged also
            ' happen for a browsed path.
            XmlFileText.Text = ifsFile
            ValidateXMLFile()
        End If
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        OnShowBusy(New MessageEventArgs("Browsing IFS..."))
        ' The Finally block raises ShowFree even if the dialog throws, so the host never stays in
        ' its busy state.
        Try
            ShowBrowseDialog(_systemInfo)
        Finally
            OnShowFree(EventArgs.Empty)
        End Try
    End Sub

    Private Sub OnShowBusy(e As MessageEventArgs)
        RaiseEvent ShowBusy(Me, e)
    End Sub

    Private Sub OnShowFree(e As EventArgs)
        RaiseEvent ShowFree(Me, e)
    End Sub

#End Region

#Region "HtmlPage Property"

    ''' <summary>
    ''' HtmlPage, Server, UserName, Password and FtpLocation follow the same pattern. Each getter
    ''' returns Nothing when its box does not exist, and none of them is validated; they only write
    ''' back through their binding and raise their change event.
    ''' </summary>
    Public Property HtmlPage() As String
        Get
            If HtmlPageText IsNot Nothing Then
                Return HtmlPageText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If HtmlPageText IsNot Nothing Then
                HtmlPageText.Text = value
            End If
        End Set
    End Property

    Public Event HtmlPageChanged As EventHandler

    Protected Sub OnHtmlPageChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("HtmlPage")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent HtmlPageChanged(Me, e)
    End Sub

    Private Sub HtmlPageText_TextChanged(sender As Object, e As System.EventArgs) Handles HtmlPageText.TextChanged
        OnHtmlPageChanged(e)
    End Sub

#End Region

#Region "Server Property"

    Public Property Server() As String
        Get
            If ServerText IsNot Nothing Then
                Return ServerText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If ServerText IsNot Nothing Then
                ServerText.Text = value
            End If
        End Set
    End Property

    Public Event ServerChanged As EventHandler

    Protected Sub OnServerChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("Server")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent ServerChanged(Me, e)
    End Sub

    Private Sub ServerText_TextChanged(sender As Object, e As System.EventArgs) Handles ServerText.TextChanged
        OnServerChanged(e)
    End Sub

#End Region

#Region "UserName Property"

    Public Property UserName() As String
        Get
            If UserNameText IsNot Nothing Then
                Return UserNameText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If UserNameText IsNot Nothing Then
                UserNameText.Text = value
            End If
        End Set
    End Property

    Public Event UserNameChanged As EventHandler

    Protected Sub OnUserNameChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("UserName")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent UserNameChanged(Me, e)
    End Sub

    Private Sub UserNameText_TextChanged(sender As Object, e As System.EventArgs) Handles UserNameText.TextChanged
        OnUserNameChanged(e)
    End Sub

#End Region

#Region "Password Property"

    Public Property Password() As String
        Get
            If PasswordText IsNot Nothing Then
                Return PasswordText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If PasswordText IsNot Nothing Then
                PasswordText.Text = value
            End If
        End Set
    End Property

    Public Event PasswordChanged As EventHandler

    Protected Sub OnPasswordChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("Password")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent PasswordChanged(Me, e)
    End Sub

    Private Sub PasswordText_TextChanged(sender As Object, e As System.EventArgs) Handles PasswordText.TextChanged
        OnPasswordChanged(e)
    End Sub

#End Region

#Region "FtpLocation Property"
    Public Property FtpLocation() As String
        Get
            If FtpLocationText IsNot Nothing Then
                Return FtpLocationText.Text
            End If
            Return Nothing
        End Get
        Set(value As String)
            If FtpLocationText IsNot Nothing Then
                FtpLocationText.Text = value
            End If
        End Set
    End Property

    Public Event FtpLocationChanged As EventHandler

    ''' <summary>
    ''' The binding name must match the property name exactly, otherwise DataBindings returns
    ''' Nothing and no write-back happens.
    ''' </summary>
    Protected Sub OnFtpLocationChanged(e As EventArgs)
        Dim binding As Binding = DataBindings("FtpLocation")
        If (Not binding Is Nothing) Then
            binding.WriteValue()
        End If
        RaiseEvent FtpLocationChanged(Me, e)
    End Sub

    Private Sub FtpLocationText_TextChanged(sender As Object, e As EventArgs) Handles FtpLocationText.TextChanged
        OnFtpLocationChanged(e)
    End Sub

#End Region

    ''' <summary>
    ''' These flags record which sections are shown, and all three start as visible. Only
    ''' _xmlFileVisible affects isValid; the other two decide panel collapsing.
    ''' </summary>
    Dim _xmlFileVisible As Boolean = True
    Dim _htmlPageVisible As Boolean = True
    Dim _ftpFileVisible As Boolean = True

    Public Sub SetXmlFileVisible(visibility As Boolean)
        _xmlFileVisible = visibility
        ' Panel1 of OuterContainer holds the XML section, and Panel2 holds InnerContainer.
        OuterContainer.Panel1Collapsed = Not visibility
    End Sub

    ''' <summary>
    ''' InnerContainer's Panel1 holds the FTP section and its Panel2 holds the HTML section. Both
    ''' panels are set again from the flags so that they stay consistent with each other.
    ''' </summary>
    Public Sub SetHtmlPageVisible(visibility As Boolean)
        _htmlPageVisible = visibility
        InnerContainer.Panel2Collapsed = Not visibility
        InnerContainer.Panel1Collapsed = Not _ftpFileVisible
        SetOuterPanel2Visibility()
    End Sub

    ''' <summary>
    ''' This mirrors SetHtmlPageVisible: whichever flag was stored last is applied together with the
    ''' other one, and then the outer panel is updated.
    ''' </summary>
    Public Sub SetFtpFileVisible(visibility As Boolean)
        _ftpFileVisible = visibility
        InnerContainer.Panel1Collapsed = Not visibility
        InnerContainer.Panel2Collapsed = Not _htmlPageVisible
        SetOuterPanel2Visibility()
    End Sub

    Private Sub SetOuterPanel2Visibility()
        ' The outer Panel2 collapses only when both inner sections are hidden. For example, with
        ' HTML hidden and FTP shown, it stays expanded and only the HTML panel is collapsed.
        If Not _htmlPageVisible And Not _ftpFileVisible Then
            OuterContainer.Panel2Collapsed = True
        Else
            OuterContainer.Panel2Collapsed = False
        End If
    End Sub


End Class
