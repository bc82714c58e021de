' Provides a user control for choosing the library and script name to save to, plus a run-script
' flag, and MessageEventArgs, which carries the text for its busy event. The property setters
' write to the controls, and the controls' change handlers store the value, push it through any
' data binding with WriteValue, and raise the matching changed event, so a value set in code and a
' value typed in both raise the event. The browse button uses the system adaptor created in the
' constructor, together with SystemInfo, which must be assigned first.
Imports SEQUEL.iSeries
Imports SEQUEL.Common.Utilities

Public Class MessageEventArgs
	Inherits EventArgs

	Private _message As String

	Public Sub New(ByVal setMessage As String)
		_message = setMessage
	End Sub

	Public Property Message() As String
		Get
			Return _message
		End Get
		Set(ByVal value As String)
			_message = value
		End Set
	End Property

End Class

Public Class SaveScript
	Inherits System.Windows.Forms.UserControl

	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		_systemAdaptor = SystemFactory.GetSystemAdaptor()

		Me.LibraryLabel.Text = My.Resources.LabelSelectLibrary
		Me.ScriptNameLabel.Text = My.Resources.LabelScriptLocation
		Me.BrowseButton.Text = My.Resources.ButtonBrowse

	End Sub

	Private _systemAdaptor As ISystemAdaptor
	Private _systemInfo As ISystemInfo
	Private _libraryName As String
	Private _scriptName As String
	Public Event ShowBusy As EventHandler(Of MessageEventArgs)
	Public Event ShowFree As EventHandler
	Public Event LibraryNameChanged As EventHandler
	Public Event ScriptNameChanged As EventHandler


	''' <summary>
	''' Exposes the script name text box as the control to start input in.
	''' </summary>
	Public ReadOnly Property InitialControl() As Control
		Get
			Return ScriptNameText
		End Get
	End Property

	Public Property LibraryName() As String
		Get
			Return _libraryName
		End Get
		Set(ByVal value As String)
			' VB string equality treats Nothing and "" as equal, so setting "" over Nothing
			' changes nothing; any other change sets the text box, whose TextChanged handler
			' raises LibraryNameChanged.
			If Not _libraryName = value Then
				_libraryName = value
				Me.LibraryNameText.Text = _libraryName
			End If
		End Set
	End Property

	Public Property ScriptName() As String
		Get
			Return _scriptName
		End Get
		Set(ByVal value As String)
			If Not _scriptName = value Then
				_scriptName = value
				Me.ScriptNameText.Text = _scriptName
			End If
		End Set
	End Property

	Public Property SystemInfo() As ISystemInfo
		Get
			Return _systemInfo
		End Get
		Set(ByVal value As ISystemInfo)
			_systemInfo = value

		End Set
	End Property

	Private Sub OnLibraryNameChanged(ByVal e As EventArgs)

		' The indexer returns Nothing when no binding exists for this property; when one does,
		' WriteValue updates the bound source on every change rather than on validation.
		If Me.DataBindings("LibraryName") IsNot Nothing Then
			Me.DataBindings("LibraryName").WriteValue()
		End If

		RaiseEvent LibraryNameChanged(Me, e)
	End Sub

	Private Sub OnScriptNameChanged(ByVal e As EventArgs)

		If Me.DataBindings("ScriptName") IsNot Nothing Then
			Me.DataBindings("ScriptName").WriteValue()
		End If

		RaiseEvent ScriptNameChanged(Me, e)
	End Sub

	Private Sub OnShowBusy(ByVal e As MessageEventArgs)
		RaiseEvent ShowBusy(Me, e)
	End Sub

	Private Sub OnShowFree(ByVal e As EventArgs)
		RaiseEvent ShowFree(Me, e)
	End Sub

	Private Sub LibraryNameText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LibraryNameText.TextChanged
		_libraryName = Me.LibraryNameText.Text
		OnLibraryNameChanged(e)
	End Sub

	Private Sub ViewText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScriptNameText.TextChanged
		_scriptName = Me.ScriptNameText.Text
		OnScriptNameChanged(e)
	End Sub

	Private Sub ShowBrowseDialog(ByVal systemInfo As ISystemInfo)
		Dim libName As String = ""
		Dim objectName As String = ""

		' The help keyword set on this control through HelpProvider1 must be numeric text for
		' CInt, and both names start empty and are copied into the properties only when the dialog
		' returns OK.
		Dim result As DialogResult = _systemAdaptor.ShowSaveScriptDialog(systemInfo, libName, objectName, CInt(Me.HelpProvider1.GetHelpKeyword(Me)), Me)

		If result = Windows.Forms.DialogResult.OK Then
			' Going through the properties, not the fields, updates both text boxes and so raises
			' both changed events.
			Me.LibraryName = libName
			Me.ScriptName = objectName
		End If
	End Sub

	Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
		' ShowFree is raised once the dialog returns or throws.
		OnShowBusy(New MessageEventArgs("Browsing scripts..."))
		Try
			ShowBrowseDialog(_systemInfo)
		Finally
			OnShowFree(EventArgs.Empty)
		End Try
	End Sub

#Region " CheckBox Properties "

	Public Event RunScriptChanged As EventHandler

	Private _runScript As Boolean
	Public Property RunScript() As Boolean
		Get
			Return _runScript
		End Get
		Set(ByVal value As Boolean)
			' Setting Checked raises CheckedChanged, whose handler stores the value again and
			' raises RunScriptChanged, so a change made in code notifies listeners too.
			If Not _runScript = value Then
				_runScript = value
				Me.RunScriptCheckBox.Checked = value
			End If
		End Set
	End Property

	Protected Sub OnRunScriptChanged(ByVal e As EventArgs)

		If Me.DataBindings("RunScript") IsNot Nothing Then
			Me.DataBindings("RunScript").WriteValue()
		End If

		RaiseEvent RunScriptChanged(Me, e)
	End Sub

	Private Sub RunScriptCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RunScriptCheckBox.CheckedChanged
		_runScript = Me.RunScriptCheckBox.Checked
		OnRunScriptChanged(e)
	End Sub

#End Region

End Class
