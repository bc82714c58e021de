''' <summary>
''' deprecated. Do not use this class directly. 
''' </summary>
Public Class cViewMarkers
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' mCol is a Microsoft.VisualBasic.Collection created by the constructor, so numeric indexes
    ''' start at 1.
    ''' </summary>
    Private mCol As Collection

    ''' <summary>
    ''' Every argument is copied onto a new cViewMarker. An empty key adds it unkeyed; a key already
    ''' in use makes Collection.Add throw, and nothing is added.
    ''' </summary>
    Public Function Add(ByVal CondField As String, ByVal CondOp As Integer, ByVal CondVal1 As Object, ByVal CondVal2 As Object, ByVal CondStyle As String, _
    ByVal sKey As String, ByVal CondBackColor As Int64, ByVal CondForeColor As Int64, ByVal CondFontName As String, ByVal CondFontSize As String, ByVal CondFontBold As Boolean, ByVal CondFontItal As Boolean, ByVal CondFontUnln As Boolean, ByVal CondAlign As Int16) As cViewMarker

        ' create a new object
        Dim objNewMember As cViewMarker
        objNewMember = New cViewMarker


        ' set the properties passed into the method

        objNewMember.CondField = CondField
        objNewMember.CondOp = CondOp
        objNewMember.CondVal1 = CondVal1
        objNewMember.CondVal2 = CondVal2
        objNewMember.CondStyle = CondStyle
        objNewMember.CondBackColor = CondBackColor
        objNewMember.CondForeColor = CondForeColor
        objNewMember.CondFontName = CondFontName
        objNewMember.CondFontSize = CondFontSize
        objNewMember.CondFontBold = CondFontBold
        objNewMember.CondFontItal = CondFontItal
        objNewMember.CondFontUnln = CondFontUnln
        objNewMember.CondAlign = CondAlign

        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, validKey(sKey))
        End If


        ' return the object created
        Add = objNewMember
        ' Only the local reference is dropped; mCol and the caller keep the marker.
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' Keys and indexes both pass through validKey. A missing key or an out-of-range index raises
    ''' an error instead of returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As cViewMarker
        Get
            ' used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = CType(mCol(validKey(vntIndexKey)), cViewMarker)
        End Get

    End Property
    Public ReadOnly Property Count() As Integer
        Get
            ' used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()

        End Get

    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        Return (mCol.GetEnumerator)

    End Function
    ''' <summary>
    ''' Removing by index shifts every later marker down by one position.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)

        mCol.Remove(validKey(vntIndexKey))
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
        mCol = Nothing
    End Sub
    ''' <summary>
    ''' Finalize only releases the collection reference; the markers themselves are left alone.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
