' Provides one shared list of 36 single-character IDs: the capital letters A through Z from
' character codes 65 to 90, then the digits 0 to 9 formatted with the application culture.
' GetObject creates it on first call and returns that instance thereafter.
Option Strict On
Imports System.Collections.ObjectModel
Imports System.ComponentModel

<DefaultProperty("GetObject")> _
Public NotInheritable Class IdCollection
    Inherits Collection(Of String)


#Region " Fields "

    Private Shared _idList As IdCollection

#End Region

#Region " Constructors "

    Protected Sub New()

        For index As Integer = 65 To 90
            Add(Chr(index))
        Next
        For index As Integer = 0 To 9
            Add(index.ToString(My.Application.Culture))
        Next

    End Sub

#End Region

#Region " Public Shared Methods "


    Public Shared Function GetObject() As IdCollection
        If _idList Is Nothing Then
            _idList = New IdCollection
        End If
        Return _idList
    End Function

#End Region

End Class
