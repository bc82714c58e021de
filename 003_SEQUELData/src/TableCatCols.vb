Option Strict Off
Option Explicit On
Imports System.Windows.Forms
''' <summary>
''' Holds the TableCatCol items of one category, reachable by key or by 1-based position.
''' </summary>
<ComClass(TableCatCols.ClassId, TableCatCols.InterfaceId, TableCatCols.EventsId)> Public Class TableCatCols
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Public Const ClassId As String = "87bda9cb-ac8a-477d-b381-fed09aa10248"
    Public Const InterfaceId As String = "e44a3f5a-8a7f-44a7-be28-e4e7dff8ec8e"
    Public Const EventsId As String = "e2e3b8f2-666a-4862-920a-cfe1a8264f6d"

    'local variable to hold collection
    Private mCol As Collection

    Private mvarTableCatCol As TableCatCol 'local copy

    ''' <summary>
    ''' The getter creates an instance on first use, so it never returns Nothing, even after Nothing
    ''' was assigned. This instance is separate from the items in the collection.
    ''' </summary>
    Public Property TableCatCol() As TableCatCol
        Get
            If mvarTableCatCol Is Nothing Then
                mvarTableCatCol = New TableCatCol
            End If
            TableCatCol = mvarTableCatCol
        End Get
        Set(ByVal Value As TableCatCol)
            mvarTableCatCol = Value
        End Set
    End Property

    Public ReadOnly Property count() As Integer
        Get
            'used when retrieving number of elements in the
            'collection. Syntax: Debug.Print x.Count
            count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' An unknown key raises an error here. Call Exists first when the key may be missing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As TableCatCol
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = mCol.Item(validKey(vntIndexKey))
        End Get
	End Property
	
	
    ''' <summary>
    ''' The name is used untrimmed as the key, so a duplicate name raises an error and nothing is
    ''' added.
    ''' </summary>
    Public Function Add(ByRef Name As String, ByRef Total As String, ByRef Rank As String, ByRef RankOrder As String, ByRef Cumulative As String, ByRef PctOfTotal As String) As TableCatCol
        'create a new object
        Dim objNewMember As TableCatCol
        objNewMember = New TableCatCol
        'set the properties passed into the method
        objNewMember.ColName = Name
        objNewMember.CalcTotal = Total
        objNewMember.CalcRank = Rank
        objNewMember.CalcRankOrder = RankOrder
        objNewMember.CalcCumulative = Cumulative
        objNewMember.CalcPercentTotal = PctOfTotal

        'add the object to the collection
        mCol.Add(objNewMember, validKey(Name))
        'return the object created
        Add = objNewMember
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' With an empty key the item is added unkeyed and can be reached only by position or
    ''' enumeration.
    ''' </summary>
    Public Overloads Function AddObj(ByRef newCatCol As TableCatCol, Optional ByRef sKey As String = "") As TableCatCol
        'add the object to the collection
        If Len(sKey) = 0 Then
            mCol.Add(newCatCol)
        Else
            mCol.Add(newCatCol, validKey(sKey))
        End If
        'return the object created
        AddObj = newCatCol
    End Function

    ''' <summary>
    ''' Any error from the lookup counts as a missing key. The error is cleared so the caller never
    ''' sees it in Err.
    ''' </summary>
    Public Function Exists(ByRef key As String) As Boolean
        On Error Resume Next
        Dim tmpcat As Object
        tmpcat = mCol.Item(validKey(key))
        Exists = IIf(Err.Number = 0, True, False)
        Err.Clear()
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)
        mCol.Remove(validKey(vntIndexKey))
    End Sub

    ''' <summary>
    ''' The collection is 1-based, so removing the first item until none are left empties it.
    ''' </summary>
    Public Sub RemoveAll()
        'Removes All from SEQUEL list
        Do While mCol.Count <> 0
            mCol.Remove(1)
        Loop
    End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mvarTableCatCol = Nothing
        mCol = Nothing
    End Sub
End Class
