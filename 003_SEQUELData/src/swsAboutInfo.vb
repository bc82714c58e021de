' Holds product, version, build date and server UTC offset as public strings.
Option Strict Off
Option Explicit On
Public Structure swsAboutInfo
    Dim product As String
    Dim version As String
    Dim buildDate As String
    Dim serverUTCOffset As String
End Structure
