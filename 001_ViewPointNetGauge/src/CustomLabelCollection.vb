''' <summary>
''' Holds custom labels keyed by scale value. Find returns the first label whose ScaleValue exactly
''' equals the given number, and Sort orders labels ascending by ScaleValue through
''' CustomLabelComparer.
''' </summary>
Friend Class CustomLabelCollection
    Inherits List(Of CustomLabel)

#Region " Public Methods "
    Public Function Find(ByVal searchValue As Double) As CustomLabel
        ' The search value is stored in a field because the Predicate given to List.Find receives
        ' only the label, so FindCustomLabel reads the value from here.
        Me._searchValue = searchValue
        Return MyBase.Find(AddressOf FindCustomLabel)
    End Function
    Public Sub Sort()
        MyBase.Sort(New CustomLabelComparer())
    End Sub
#End Region

#Region " Private Methods and Sub(s) "
    Private _searchValue As Double
    Private Function FindCustomLabel(ByVal s As CustomLabel) As Boolean
        If s.ScaleValue = _searchValue Then
            Return True
        End If
        Return False
    End Function
#End Region

End Class

#Region " CustomLabelComparer "
''' <summary>
''' Compare two custom labels.
''' </summary>
''' <remarks>Used for sorting the collection after editing.</remarks>
Friend Class CustomLabelComparer
    Implements IComparer(Of CustomLabel)

#Region " Public Methods "
    Public Function Compare(ByVal x As CustomLabel, ByVal y As CustomLabel) As Integer Implements System.Collections.Generic.IComparer(Of CustomLabel).Compare
        ' Nothing sorts before any label and two Nothings compare equal, so null entries gather at
        ' the start after Sort.
        If x Is Nothing Then
            If y Is Nothing Then
                Return 0
            Else
                Return -1
            End If
        Else
            If y Is Nothing Then
                Return 1
            Else
                If x.ScaleValue = y.ScaleValue Then
                    Return 0
                ElseIf x.ScaleValue < y.ScaleValue Then
                    Return -1
                ElseIf x.ScaleValue > y.ScaleValue Then
                    Return 1
                End If
            End If
        End If
    End Function
#End Region


End Class
#End Region
