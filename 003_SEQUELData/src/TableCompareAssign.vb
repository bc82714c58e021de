' Holds one comparison string and one assignment string as a pair; TableCompareAssigns creates
' these and fills both through its Add, and either stays Nothing until set.
Option Strict Off
Option Explicit On
<ComClass(TableCompareAssign.ClassId, TableCompareAssign.InterfaceId, TableCompareAssign.EventsId)> Public Class TableCompareAssign
	Inherits MarshalByRefObject

	Public Const ClassId As String = "5e46b7b7-b48a-4313-a3db-d80115df3b7d"
	Public Const InterfaceId As String = "a22680f4-afe7-4b67-81c5-af5b694f92ba"
	Public Const EventsId As String = "1b83505f-0c4a-458e-9356-e2b29c2743a4"

	Private mvarComparison As String
	Private mvarAssignment As String

	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Property Assignment() As String
		Get
			Assignment = mvarAssignment
		End Get
		Set(ByVal Value As String)
			mvarAssignment = Value
		End Set
	End Property
	
	Public Property Comparison() As String
		Get
			Comparison = mvarComparison
		End Get
		Set(ByVal Value As String)
			mvarComparison = Value
		End Set
	End Property
End Class
