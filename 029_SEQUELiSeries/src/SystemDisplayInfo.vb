' Pairs a system description with the library currently shown for it; the library can be given
' directly or taken from the system.
Imports SEQUEL.Data

Public Class SystemDisplayInfo	: Implements ISystemDisplayInfo
	Private _systemInfo As ISystemInfo
	Private _currentLibrary As String

	Public Sub New()
	End Sub

	''' <summary>
	''' Starts from the system's SelectLibrary (the last library, or the last library list when that
	''' is empty) and rejects Nothing.
	''' </summary>
	Public Sub New(ByVal systemInfo As ISystemInfo)
		If systemInfo Is Nothing Then
			Throw New ArgumentNullException(My.Resources.ExceptionSystemNull)
		End If
		_systemInfo = systemInfo
		_currentLibrary = systemInfo.SelectLibrary
	End Sub

	''' <summary>
	''' Accepts Nothing for either argument, unlike the one-argument constructor.
	''' </summary>
	Public Sub New(ByVal systemInfo As ISystemInfo, ByVal currentLibrary As String)
		_systemInfo = systemInfo
		_currentLibrary = currentLibrary
	End Sub

	Public Property CurrentLibrary() As String Implements ISystemDisplayInfo.CurrentLibrary
		Get
			Return _currentLibrary
		End Get
		Set(ByVal Value As String)
			_currentLibrary = Value
		End Set
	End Property

	Public Property SystemInfo() As ISystemInfo Implements ISystemDisplayInfo.SystemInfo
		Get
			Return _systemInfo
		End Get
		Set(ByVal Value As ISystemInfo)
			_systemInfo = Value
		End Set
	End Property
End Class
