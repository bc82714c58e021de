' Turns a gauge's settings into XML text and loads such text back into a gauge. PropertyToString
' exports the gauge to an in-memory stream, parses the result into an XmlDocument and prunes some
' elements before returning the markup. The pruning uses a shared recursive search that removes
' one match per call. StringToClass hands text back to the gauge's Import, moving to the thread
' that owns the gauge when the caller is on another one.
Imports ChartFX.WinForms.Gauge
Imports System.IO
Imports System.Xml
Friend Class BaseGaugePropertyAdaptor
    Implements IPropertyAdaptor(Of BaseGauge)

    Private Delegate Sub StringToClassDelegate(ByVal fromString As String, ByRef toClass As BaseGauge)

    Public Function PropertyToString(ByVal fromClass As ChartFX.WinForms.Gauge.BaseGauge) As String Implements IPropertyAdaptor(Of ChartFX.WinForms.Gauge.BaseGauge).PropertyToString
        Dim _doc As XmlDocument
        Dim mstream As MemoryStream
        Dim ss As String
        Dim reader As StreamReader

        mstream = New MemoryStream()
        fromClass.Export(FileFormat.Xml, mstream)
        ' Rewinds after Export so the reader starts at the first byte rather than at the end of
        ' the data just written.
        mstream.Seek(0, SeekOrigin.Begin)

        reader = New StreamReader(mstream)
        ss = reader.ReadToEnd()
        reader.Close()
        mstream.Close()

        _doc = New XmlDocument
        _doc.LoadXml(ss)

        RemoveFirstTag(_doc, "WIDTH")
        RemoveFirstTag(_doc, "HEIGHT")

        ' A VALUE element is removed only when it has an UNDERLYINGVALUE child, while the empty
        ' check name on the IMAGE pass removes every IMAGE element unconditionally.
        RemoveAllTags(_doc, "VALUE", "UNDERLYINGVALUE")
        RemoveAllTags(_doc, "IMAGE", String.Empty)

        ss = _doc.OuterXml

        Return ss
    End Function

    Private Shared Sub RemoveFirstTag(ByRef configDoc As XmlDocument, ByVal removeTag As String)
        Dim mN As XmlNode

        ' Stops after the first removal anywhere in the document, so if several WIDTH elements
        ' exist only the first one found goes.
        For Each mN In configDoc
            If RemoveTagFromNodes(mN, removeTag) Then Exit For
        Next
    End Sub
    Private Shared Sub RemoveAllTags(ByRef configDoc As XmlDocument, ByVal removeTag As String, ByVal checkChild As String)
        Dim mN As XmlNode

        For Each mN In configDoc
            ' Each call removes at most one match and starts again from the top, so looping until
            ' it returns False clears every match.
            While RemoveTagFromNodes(mN, removeTag, checkChild)
            End While
        Next
    End Sub
    Private Shared Function RemoveTagFromNodes(ByRef currentNode As XmlNode, ByVal removeTag As String) As Boolean
        Return RemoveTagFromNodes(currentNode, removeTag, String.Empty)
    End Function
    ''' <summary>
    ''' Matches direct children before recursing, so a match under the current node wins over a
    ''' deeper one; it returns right after a removal, so no enumeration continues over a collection
    ''' it just changed.
    ''' </summary>
    Private Shared Function RemoveTagFromNodes(ByRef currentNode As XmlNode, ByVal removeTag As String, ByVal checkChild As String) As Boolean
        Dim mN As XmlNode
        Dim nKid As XmlNode

        ' Each child element with this name is checked in turn.
        For Each mN In currentNode.ChildNodes
            If mN.Name = removeTag Then
                If String.IsNullOrEmpty(checkChild) Then
                    currentNode.RemoveChild(mN)
                    Return True
                End If

                ' With a check name, a matching element is kept unless one of its direct children
                ' has that name, and the search moves on.
                For Each nKid In mN.ChildNodes
                    If nKid.Name = checkChild Then
                        currentNode.RemoveChild(mN)
                        Return True
                    End If
                Next
            End If
        Next

        For Each mN In currentNode.ChildNodes
            If (RemoveTagFromNodes(mN, removeTag, checkChild)) Then Return True
        Next

        Return False
    End Function

    Public Sub StringToClass(ByVal fromString As String, ByRef toClass As BaseGauge) Implements IPropertyAdaptor(Of ChartFX.WinForms.Gauge.BaseGauge).StringToClass
        Dim d As StringToClassDelegate
        ' Import must run on the thread that owns the gauge; Invoke blocks until it has finished
        ' there.
        If toClass.InvokeRequired Then
            d = AddressOf InnerStringToClass
            toClass.Invoke(d, fromString, toClass)
        Else
            InnerStringToClass(fromString, toClass)
        End If

    End Sub

    Private Shared Sub InnerStringToClass(ByVal fromString As String, ByRef toClass As BaseGauge)
        Dim mstream As MemoryStream
        Dim writer As StreamWriter

        mstream = New MemoryStream()
        writer = New StreamWriter(mstream)
        ' AutoFlush pushes the text into the stream before it is rewound and read by Import.
        writer.AutoFlush = True
        writer.Write(fromString)
        mstream.Seek(0, SeekOrigin.Begin)

        toClass.Import(FileFormat.Xml, mstream)

        writer.Close()
        mstream.Close()

        ' Set after Import, so it overrides any background color the imported XML carried.
        toClass.BackColor = Color.Transparent
    End Sub
End Class
