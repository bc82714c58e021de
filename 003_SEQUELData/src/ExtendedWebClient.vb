' Gives WebClient requests a configurable timeout, 30000 milliseconds by default, set on each
' request WebClient creates.
Imports System.Net

Public Class ExtendedWebClient
    Inherits System.Net.WebClient

    Private m_timeout As Integer = 30000

    Public Property Timeout() As Integer
        Get
            Return m_timeout
        End Get
        Set(ByVal value As Integer)
            m_timeout = value
        End Set
    End Property

    Sub New(ByVal address As System.Uri)
        Dim wr As Object = Me.GetWebRequest(address)
    End Sub

    Sub New()
    End Sub

    Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
        Dim wr As Object = MyBase.GetWebRequest(address)
        ' Applied per request, so a change to Timeout affects requests made afterward.
        wr.Timeout = m_timeout
        Return wr
    End Function

End Class
