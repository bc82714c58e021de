''' <summary>
''' Holds five boolean flags: AllowClientRW, AllowRW, AllowScript, AllowTable and DesignAllowed.
''' Each starts False until it is set. SystemAdaptor.GetPermissions copies them from a connection,
''' deriving AllowClientRW from an empty AllowClientReport value.
''' </summary>
Public Class SystemPermissions : Implements ISystemPermissions
	Private _allowClientRW As Boolean
	Private _allowScript As Boolean
	Private _allowTable As Boolean
	Private _allowRW As Boolean
	Private _designAllowed As Boolean

	Public Property AllowClientRW() As Boolean Implements ISystemPermissions.AllowClientRW
		Get
			Return _allowClientRW
		End Get
		Set(ByVal Value As Boolean)
			_allowClientRW = Value
		End Set
	End Property

	Public Property AllowRW() As Boolean Implements ISystemPermissions.AllowRW
		Get
			Return _allowRW
		End Get
		Set(ByVal Value As Boolean)
			_allowRW = Value
		End Set
	End Property

	Public Property AllowScript() As Boolean Implements ISystemPermissions.AllowScript
		Get
			Return _allowScript
		End Get
		Set(ByVal Value As Boolean)
			_allowScript = Value
		End Set
	End Property

	Public Property DesignAllowed() As Boolean Implements ISystemPermissions.DesignAllowed
		Get
			Return _designAllowed
		End Get
		Set(ByVal Value As Boolean)
			_designAllowed = Value
		End Set
	End Property

	Public Property AllowTable() As Boolean Implements ISystemPermissions.AllowTable
		Get
			Return _allowTable
		End Get
		Set(ByVal Value As Boolean)
			_allowTable = Value
		End Set
	End Property
End Class
