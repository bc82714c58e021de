''' <summary>
''' Event data that carries one ISystemPermissions value, supplied through the constructor or the
''' Permissions property; the parameterless constructor leaves it Nothing.
''' </summary>
Public Class PermissionsEventArgs : Inherits EventArgs
	Private _permissions As ISystemPermissions

	Public Sub New()

	End Sub

	Public Sub New(ByVal permissions As ISystemPermissions)
		_permissions = permissions
	End Sub

	Public Property Permissions() As ISystemPermissions
		Get
			Return _permissions
		End Get
		Set(ByVal Value As ISystemPermissions)
			_permissions = Value
		End Set
	End Property
End Class
