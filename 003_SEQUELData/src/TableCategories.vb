Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Categories are keyed by path: the children of key K are K.01, K.02 and so on, each suffix two
''' digits.
''' </summary>
<ComClass(TableCategories.ClassId, TableCategories.InterfaceId, TableCategories.EventsId)> Public Class TableCategories
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Public Const ClassId As String = "a81f94f4-a6a2-468f-b100-58bfc31cad28"
    Public Const InterfaceId As String = "370bee27-3fd5-49e6-a7f5-9650876389d8"
    Public Const EventsId As String = "b4248fe2-db98-40dd-a4c4-6b16f3255aae"

    'local variable to hold collection
    Private mCol As Collection

    Public Function Add(ByRef sKey As String) As TableCategory
        'create a new object
        Dim objNewMember As TableCategory
        objNewMember = New TableCategory

        'add the object to the collection
        mCol.Add(objNewMember, validKey(sKey))
        'return the object created
        Add = objNewMember
    End Function

    Public Function Add(ByRef newCat As TableCategory, Optional ByRef sKey As String = "") As TableCategory
        'add the object to the collection
        If Len(sKey) = 0 Then
            mCol.Add(newCat)
        Else
            mCol.Add(newCat, validKey(sKey))
        End If
        'return the object created
        Add = newCat
    End Function

	''' <summary>
	''' Follows first children only. With keys A, A.01 and A.01.01, CatDepth("A") is 2, and a key
	''' with no child gives 0.
	''' </summary>
	Public Function CatDepth(ByVal sKey As String) As Short
        Dim sChildKey As String
        sChildKey = sKey & ".01"
        If Exists(sChildKey) Then
            CatDepth = 1 + CatDepth(sKey & ".01")
        Else
            CatDepth = 0
        End If

	End Function
	''' <summary>
	''' Shared accumulator for the width methods, so width calculations must not overlap or nest.
	''' </summary>
	Private mWidth As Short
	
	''' <summary>
	''' A category with no child returns its own column count. An unknown key then raises an error.
	''' </summary>
	Public Function CatWidth(ByVal sKey As String) As Short
        'This version determines the number of leaves associated with the desired branch
        mWidth = 0 'Initialize the width as we start processing a new branch

        sKey = validKey(sKey)

        'First, determine if the specified category has children.  If so, call CatWidthChildren to add their width
        Dim sChildKey As String
        sChildKey = sKey & ".01"
        If Exists(sChildKey) Then
            Call CatWidthChildren(sKey)
            CatWidth = mWidth
        Else
            CatWidth = mCol.Item(sKey).Columns.count
        End If
	End Function
	
	''' <summary>
	''' Adds to mWidth without resetting it, so a new calculation must start from CatWidth, which
	''' resets it.
	''' </summary>
	Public Sub CatWidthChildren(ByVal sKey As String)
        sKey = validKey(sKey)

        Dim sChildKey As String
        sChildKey = sKey & ".01"
        If Exists(sChildKey) Then
            Call CatWidthChildren(sKey & ".01")
            Call CatWidthSiblings(sKey & ".01")
        Else
            'No children, so there's a leaf.  Add it to the accumulated width.
            If Val(Right(sKey, 2)) < 2 Then
                mWidth = mWidth + mCol.Item(sKey).Columns.count
            End If
        End If

	End Sub
	
	Public Sub CatWidthSiblings(ByVal sKey As String)
		
        sKey = validKey(sKey)
		
        ' Steps to the next sibling, so A.01 becomes A.02. Only two characters are written, so
        ' after 99 the formatted "100" is cut to "10".
        Mid(sKey, Len(sKey) - 1, 2) = VB6.Format(Val(Right(sKey, 2)) + 1, "00")
		If Exists(sKey) Then
			'There are further siblings.  Continue adding widths until the are no more siblings
			Dim sChildKey As String
			sChildKey = sKey & ".01"
			If Exists(sChildKey) Then
				Call CatWidthSiblings(sKey)
				Call CatWidthChildren(sKey)
			Else
				'No children, so there's a leaf.  Add it to the accumulated width and then process any siblings.
                mWidth = mWidth + mCol.Item(sKey).Columns.count
                Call CatWidthSiblings(sKey)
			End If
		End If
		
	End Sub
	
	Public ReadOnly Property count() As Integer
		Get
			'used when retrieving number of elements in the
			'collection. Syntax: Debug.Print x.Count
			count = mCol.Count
		End Get
	End Property
	
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As TableCategory
		Get
			'used when referencing an element in the collection
			'vntIndexKey contains either the Index or Key to the collection,
			'this is why it is declared as a Variant
			'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
			Item = mCol.Item(validKey(vntIndexKey))
		End Get
	End Property
	
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Private mvarTableCategory As TableCategory 'local copy
    ''' <summary>
    ''' The getter creates an instance on first use, so it never returns Nothing. This instance is
    ''' not one of the items in the collection.
    ''' </summary>
    Public Property TableCategory() As TableCategory
        Get
            If mvarTableCategory Is Nothing Then
                mvarTableCategory = New TableCategory
            End If
            TableCategory = mvarTableCategory
        End Get
        Set(ByVal Value As TableCategory)
            mvarTableCategory = Value
        End Set
    End Property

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
        mvarTableCategory = Nothing
        mCol = Nothing
    End Sub

End Class
