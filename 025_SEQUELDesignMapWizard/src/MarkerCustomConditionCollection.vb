' Typed list of custom image conditions. GetConditionList copies the items into a new
' ICaseCondition list, empty when the collection is empty.
Imports SEQUEL.Design.Builders

Public Class MarkerCustomConditionCollection
    Inherits Collections.ObjectModel.Collection(Of MarkerCustomCondition)

    Public Sub New()

    End Sub

    Public Function GetConditionList() As IList(Of ICaseCondition)
        Dim li As New List(Of ICaseCondition)
        Dim condition As ICaseCondition

        For Each condition In Me
            li.Add(condition)
        Next

        Return li
    End Function
End Class
