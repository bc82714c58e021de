' Plain data holder with public fields for a file number, file name and correlation, display and
' field names, and selected and filtered flags.
Option Strict Off
Option Explicit On
Namespace SEQUEL.Data.DrillDown
Public Class GroupFieldType
    Public fileNum As Integer
    Public filename As String
    Public fileCorrelation As String
    Public displayField As String
    Public fieldName As String
    Public fieldSelected As Boolean
    Public fieldFiltered As Boolean

End Class
End Namespace
