''' <summary>
''' deprecated. The properties of this class are used internally, but they cannot be
''' set directly by the user.
''' </summary>
Friend Class DataMarker
    Public ForeColor As Int32
    Public BackColor As Int32
    Public HighValue As Double
    Public LowValue As Double
    Public dataFieldName As String

End Class
''' <summary>
''' deprecated. Do not use this class directly. 
''' </summary>
Friend Class DataMarkers
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' mCol is a Microsoft.VisualBasic.Collection created by the constructor, so numeric indexes
    ''' into it start at 1, not 0.
    ''' </summary>
    Private mCol As Collection
    Public Function Add(ByVal ForeColor As Int32, ByVal BackColor As Int32, ByVal LowValue As Double, ByVal HighValue As Double, ByVal dataFieldName As String, Optional ByVal sKey As String = "") As DataMarker

        ' create a new object
        Dim objNewMember As DataMarker
        objNewMember = New DataMarker


        ' set the properties passed into the method
        objNewMember.ForeColor = ForeColor
        objNewMember.BackColor = BackColor
        objNewMember.HighValue = HighValue
        objNewMember.LowValue = LowValue
        objNewMember.dataFieldName = dataFieldName
        ' An empty key adds the marker unkeyed, so it can then be reached only by position or by
        ' enumeration. A key that is already in use makes Collection.Add throw, and nothing is
        ' added.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, validKey(sKey))
        End If


        ' return the object created
        Add = objNewMember
        ' This only drops the local reference; the caller and mCol still hold the same marker.
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' Keys and indexes both pass through validKey before the lookup. A missing key or an
    ''' out-of-range index raises an error instead of returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DataMarker
        Get
            ' used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = CType(mCol(validKey(vntIndexKey)), DataMarker)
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

    'UPGRADE_NOTE: Class_Initialize was upgraded to Class_Initialize_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    'UPGRADE_NOTE: Class_Terminate was upgraded to Class_Terminate_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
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
