' Keeps clsTool objects in a VB Collection keyed by each tool's Name. It supports adding, lookup
' by position or key, removal, clearing, counting and enumeration. A failed lookup returns Nothing
' instead of throwing.
Option Explicit

Public Class ClsTools
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Private mCol As New Collection

    Public Function Add(ByRef newTool As clsTool) As clsTool

        ' Because the tool's Name is the key, adding a tool whose Name is already present makes
        ' Collection.Add throw, so the existing entry is kept.
        mCol.Add(newTool, newTool.Name)

        ' return the object created
        Add = newTool

    End Function

    Public Sub Clear()
        ' Clearing swaps in a new empty Collection instead of removing entries one at a time.
        mCol = New Collection
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsTool
        Get
            If mCol.Count = 0 Then
                Item = Nothing
                Exit Property
            End If

            Try
                ' A numeric index is 1-based, so Item(1) is the first tool; an out-of-range index
                ' or an unknown key throws and yields Nothing.
                Item = CType(mCol(vntIndexKey), clsTool)
            Catch ex As Exception
                Item = Nothing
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

    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Public Sub New()
        mCol = New Collection
    End Sub
End Class
