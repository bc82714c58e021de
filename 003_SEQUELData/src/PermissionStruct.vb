''' <summary>
''' Five independent Boolean flags with no logic, each False until a caller assigns it.
''' </summary>
Public Class PermissionStruct
    Public use As Boolean
    Public alter As Boolean
    Public delete As Boolean
    Public execute As Boolean
    Public exclude As Boolean
End Class
