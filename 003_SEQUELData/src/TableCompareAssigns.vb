' Stores comparison and assignment pairs in a VB Collection, optionally keyed, and exposes them by
' position, key or For Each. Add builds each TableCompareAssign from its two strings, and keys
' pass through validKey on add, lookup and removal. The TableCompareAssign property is a separate
' lazily created instance, not a member of the collection.
Option Strict Off
Option Explicit On
<ComClass(TableCompareAssigns.ClassId, TableCompareAssigns.InterfaceId, TableCompareAssigns.EventsId)> Public Class TableCompareAssigns
	Inherits MarshalByRefObject
	Implements System.Collections.IEnumerable

	Public Const ClassId As String = "e1888563-2fee-482c-a815-8bf417d90f84"
	Public Const InterfaceId As String = "484dfeb9-e5c7-4c31-8cfe-f42af9a083ca"
	Public Const EventsId As String = "94ac3669-8cae-4b53-8f92-f25e4f79d3f7"
	
	Private mCol As Collection
	
	Private mvarTableCompareAssign As TableCompareAssign

	Public Property TableCompareAssign() As TableCompareAssign
		Get
			If mvarTableCompareAssign Is Nothing Then
				mvarTableCompareAssign = New TableCompareAssign
			End If
			TableCompareAssign = mvarTableCompareAssign
		End Get
		Set(ByVal Value As TableCompareAssign)
			mvarTableCompareAssign = Value
		End Set
	End Property
	
	
	Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As TableCompareAssign
		Get
			Item = CType(mCol.Item(validKey(vntIndexKey)), TableCompareAssign)
		End Get
	End Property
	
	
	Public ReadOnly Property count() As Integer
		Get
			count = mCol.Count
		End Get
	End Property
	
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		GetEnumerator = mCol.GetEnumerator
	End Function
	
	
	Public Function Add(ByVal sCompare As String, ByVal sAssign As String, Optional ByRef sKey As String = "") As TableCompareAssign
		
		Dim objNewMember As TableCompareAssign
		objNewMember = New TableCompareAssign
		
		'set the properties passed into the method
        objNewMember.Assignment = sAssign
        objNewMember.Comparison = sCompare

		' An empty key adds the pair unkeyed, reachable only by position or enumeration; a key
		' already present after validKey makes Collection.Add raise an error before anything is
		' returned.
		If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, CStr(validKey(sKey)))
        End If
		
		'return the object created
		Add = objNewMember
		' Only the local variable is cleared; the collection and the caller still hold the object.
		objNewMember = Nothing
		
	End Function
	
	Public Sub Remove(ByRef vntIndexKey As Object)
		mCol.Remove(validKey(vntIndexKey))
	End Sub
	
	Public Sub RemoveAll()
		' Positions are 1-based and renumber after each removal, so removing position 1 until
		' Count is 0 clears everything.
		Do While mCol.Count <> 0
			mCol.Remove((1))
		Loop 
	End Sub
	
	Private Sub Class_Initialize_Renamed()
		mCol = New Collection
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		mvarTableCompareAssign = Nothing
		mCol = Nothing
	End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
End Class
