' Stores strings in a VB Collection and passes every key or index through validKey before it
' reaches that collection. The collection is created in the constructor and replaced by Clear, and
' enumeration hands out the collection's own enumerator.
Option Strict Off
Option Explicit On

Friend Class StringCollection
	Implements System.Collections.IEnumerable
	
	Private m_Col As Collection
	
	Public Sub Add(ByVal newItem As String, Optional ByVal Key As Object = Nothing)
		
		m_Col.Add(newItem, validKey(Key))
		
	End Sub
	
	
	
	Public Function Exists(ByVal Key As String) As Boolean
		Dim i As Boolean
		
		i = False
		' A missing key throws here, and the empty Catch turns that into False; an empty
		' collection also gives False.
		Try 
			If m_Col.Count > 0 Then
				If Not m_Col.Item(validKey(Key)) Is Nothing Then i = True
			End If
		Catch
		End Try
		Exists = i
	End Function
	
	Public Sub Remove(ByVal index As Object)
		
		m_Col.Remove(validKey(index))
	End Sub
	
	Public Function Item(ByVal index As Object) As String
		Dim i As String
		i = m_Col.Item(validKey(index))
		
		Item = i
	End Function
	
	Public ReadOnly Property Count() As Integer
		Get
			Count = m_Col.Count()
		End Get
	End Property
	
	
	
	Public Sub Clear()
		
		m_Col = New Collection
	End Sub
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		Dim i As System.Collections.IEnumerator
		
		i = m_Col.GetEnumerator()
		
		GetEnumerator = i
	End Function
	
	Private Sub Class_Initialize_Renamed()
		m_Col = New Collection
	End Sub
	Public Sub New()
		MyBase.New()
		' This creates m_Col, which every other member uses.
		Class_Initialize_Renamed()
	End Sub
	
	
	
End Class
