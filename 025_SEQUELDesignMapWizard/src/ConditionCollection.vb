' Keeps one shared list of the six comparison conditions in the order =, >, >=, <, <=, <>; Any is
' not in it.
Imports System.ComponentModel
Imports System.Collections.Generic

<DefaultProperty("GetObject")> _
Friend Class ConditionCollection : Inherits List(Of Condition)

#Region " Fields "

    Private Shared _conditionList As ConditionCollection

#End Region

#Region " Constructors "

    Protected Sub New()
        Add(Condition.Equality)
        Add(Condition.GreaterThan)
        Add(Condition.GreaterThanEqualTo)
        Add(Condition.LessThen)
        Add(Condition.LessThanEqualTo)
        Add(Condition.NotEqual)
    End Sub

#End Region

#Region " Public Shared Methods "


    ''' <summary>
    ''' Built on the first call; every later call returns that same list, so changes to it are seen
    ''' by all callers.
    ''' </summary>
    Public Shared Function GetObject() As ConditionCollection
        If _conditionList Is Nothing Then
            _conditionList = New ConditionCollection
        End If
        Return _conditionList
    End Function

#End Region

End Class
