' Keeps TableColumn objects in a VB Collection, reachable by position, by key or by For Each
' through GetEnumerator. Keys pass through validKey before they are stored, looked up or removed,
' so callers use the same raw key for Add, Item, Exists and Remove. The TableColumn property holds
' one separate, lazily created column that is never added to the collection.
Option Strict Off
Option Explicit On
<ComClass(TableColumns.ClassId, TableColumns.InterfaceId, TableColumns.EventsId)> _
Public Class TableColumns
	Inherits MarshalByRefObject
	Implements System.Collections.IEnumerable

	Public Const ClassId As String = "07181a50-dc8c-4a32-8863-43431109f4e3"
	Public Const InterfaceId As String = "cd45d927-e817-40e7-8458-bab6ae14ae45"
	Public Const EventsId As String = "9e192201-db85-44e6-ade2-ff842250a30a"
	
	Private mCol As Collection
	Private mvarTableColumn As TableColumn

	Public Property TableColumn() As TableColumn
		Get
			If mvarTableColumn Is Nothing Then
				mvarTableColumn = New TableColumn
			End If
			TableColumn = mvarTableColumn
		End Get
		Set(ByVal Value As TableColumn)
			mvarTableColumn = Value
		End Set
	End Property
	
	Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As TableColumn
		Get
			Item = CType(mCol.Item(validKey(vntIndexKey)), TableColumn)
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
	
	Public Function Add(ByRef sKey As String) As TableColumn
		Dim objNewMember As TableColumn
		objNewMember = New TableColumn
		
		mCol.Add(objNewMember, CStr(validKey(sKey)))
		
		'return the object created
		Add = objNewMember
		
	End Function
	
	''' <summary>
	''' With an empty sKey the column is stored unkeyed and can then be found only by position or
	''' enumeration; a key already present after validKey makes Collection.Add raise an error.
	''' </summary>
	Public Function Add(ByRef newCol As TableColumn, Optional ByRef sKey As String = "") As TableColumn
		
		If Len(sKey) = 0 Then
			mCol.Add(newCol)
		Else
			mCol.Add(newCol, CStr(validKey(sKey)))
		End If
		
		'return the object passed in
		Add = newCol
		
	End Function
	
	Public Function Exists(ByRef key As String) As Boolean
		' A failed lookup raises an error that Resume Next swallows; Err.Number then decides the
		' result, and Err.Clear keeps that error from reaching the caller.
		On Error Resume Next
		Dim i As Object
		i = CType(mCol.Item(CStr(validKey(key))), TableColumn)
		Exists = IIf(Err.Number = 0, True, False)
		Err.Clear()
	End Function
	
	Public Sub Remove(ByRef vntIndexKey As Object)
		mCol.Remove(validKey(vntIndexKey))
	End Sub
	
	Public Sub RemoveAll()
		Do While mCol.Count <> 0
			' Collection positions are 1-based and shift down after each removal, so removing
			' position 1 until Count is 0 empties it.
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
		mvarTableColumn = Nothing
		mCol = Nothing
	End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
	
End Class
