' Holds a settable description of one system: its name, default and active flags, last library and
' library list, and permissions, with ToString returning the name. SystemAdaptor.GetSystem fills
' each field from the registry and the connection list.
Imports SEQUEL.Common.Utilities

Public Class SystemInfo : Implements ISystemInfo
	Private _systemName As String
	Private _isDefaultSystem As Boolean
	Private _isActiveSystem As Boolean
	Private _lastLibl As String
	Private _lastLibrary As String
	Private _systemPermissions As ISystemPermissions

	Public Property IsActiveSystem() As Boolean Implements ISystemInfo.IsActiveSystem
		Get
			Return _isActiveSystem
		End Get
		Set(ByVal Value As Boolean)
			_isActiveSystem = Value
		End Set
	End Property

	Public Property IsDefaultSystem() As Boolean Implements ISystemInfo.IsDefaultSystem
		Get
			Return _isDefaultSystem
		End Get
		Set(ByVal Value As Boolean)
			_isDefaultSystem = Value
		End Set
	End Property

	Public Property LastLibraryList() As String Implements ISystemInfo.LastLibraryList
		Get
			Return _lastLibl
		End Get
		Set(ByVal Value As String)
			_lastLibl = Value
		End Set
	End Property

	Public Property LastLibrary() As String Implements ISystemInfo.LastLibrary
		Get
			Return _lastLibrary
		End Get
		Set(ByVal Value As String)
			_lastLibrary = Value
		End Set
	End Property

	Public Property SystemName() As String Implements ISystemInfo.SystemName
		Get
			Return _systemName
		End Get
		Set(ByVal Value As String)
			_systemName = Value
		End Set
	End Property

	Public Overrides Function ToString() As String Implements ISystemInfo.ToString
		Return _systemName
	End Function

	''' <summary>
	''' Prefers LastLibrary and falls back to LastLibraryList when LastLibrary is empty; for
	''' example, an empty library with list "A B" gives "A B". LastLibrary must not be Nothing,
	''' because .Length is read on it.
	''' </summary>
	Public ReadOnly Property SelectLibrary() As String Implements ISystemInfo.SelectLibrary
		Get
			If Me.LastLibrary.Length = 0 Then
				Return Me.LastLibraryList
			Else
				Return Me.LastLibrary
			End If
		End Get
	End Property

	''' <summary>
	''' Stays Nothing unless set; SystemAdaptor sets it only for active systems.
	''' </summary>
	Public Property SystemPermissions() As ISystemPermissions Implements ISystemInfo.SystemPermissions
		Get
			Return _systemPermissions
		End Get
		Set(ByVal Value As ISystemPermissions)
			_systemPermissions = Value
		End Set
	End Property
End Class
