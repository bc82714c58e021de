' List of marker names read from an XML file whose root element is markers; Load replaces the
' contents.
Option Strict On
Imports System.Collections.Generic

Public Class CustomMarkerCollection
    Inherits List(Of String)

#Region " Constructors "

    Public Sub New()
    End Sub

#End Region

#Region " Overloaded Methods "

#Region " Public Methods "

#Region " Generic "

    Public Overloads Sub Load(ByVal xmlFileUrl As String)
        Dim markerStream As Xml.XmlReader
        ' Cleared before the file is opened, so a missing or unreadable file leaves the list empty
        ' or partly filled; the reader is closed either way.
        Me.Clear()
        markerStream = Xml.XmlReader.Create(xmlFileUrl)
        Try
        markerStream.Read()

        markerStream.ReadStartElement("markers")
        Do While markerStream.Read
            ' Text and whitespace nodes have empty names and are skipped; every other node is
            ' added by name until one named markers, the root's end tag, is reached.
            If Not String.IsNullOrEmpty(markerStream.Name) Then
                If markerStream.Name = "markers" Then Exit Do
                Me.Add(markerStream.Name)
            End If
        Loop
        Finally
            markerStream.Close()
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
