Option Strict Off
Option Explicit On
''' <summary>
''' A value type, so assignment copies it; a default instance has success False and errorCode 0.
''' </summary>
Public Structure SwsErrorStruct
    ''' <summary>
    ''' True if error during login
    ''' </summary>
    Dim success As Boolean
    ''' <summary>
    ''' Return Code that will indicate what went wrong with server connection 
    ''' </summary>
    Dim errorCode As Integer
    ''' <summary>
    ''' Any Job log information 
    ''' </summary>
    Dim joblog As String
End Structure
