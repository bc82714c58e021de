Option Explicit

''' <summary>
''' Keyed collection of bands. Each band's name is its key, so a name can be held only once.
''' </summary>
Public Class ClsBands
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Private mCol As New Collection

    Public Function Add(ByRef newBand As ClsBand) As ClsBand
        mCol.Add(newBand, newBand.Name)
        Add = newBand
    End Function

    ''' <summary>
    ''' Takes a 1-based position or a name key; Nothing when it is not found.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As ClsBand
        Get
            Try
                Return CType(mCol(vntIndexKey), ClsBand)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator()
    End Function
End Class
