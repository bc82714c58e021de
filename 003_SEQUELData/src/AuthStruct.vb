Option Strict Off
Option Explicit On
''' <summary>
''' One way of signing on that the repository server offers (GETAUTHTYPES): name goes back as
''' authType on REMOTELOGIN, description is shown to the user.
''' </summary>
Public Structure AuthStruct
    Dim name As String
    Dim description As String
End Structure
