' Holds one condition (a field, an operator code and up to two values) together with the style,
' colours, font and alignment tied to it.
Option Strict Off
Option Explicit On
Public Class cViewMarker
	Public CondField As String
	Public CondOp As Integer
	Public CondVal1 As Object
	Public CondVal2 As Object
	'Markers
	Public CondStyle As String
	Public CondBackColor As Long
	Public CondForeColor As Long
	Public CondFontName As String
	Public CondFontSize As String
	Public CondFontBold As Boolean
	Public CondFontItal As Boolean
	Public CondFontUnln As Boolean
	Public CondAlign As Short
End Class
