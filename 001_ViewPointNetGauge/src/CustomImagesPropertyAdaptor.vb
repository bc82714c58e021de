' Round-trips a generic custom image collection through XmlSerializer text. PropertyToString
' serializes the collection and re-emits it through an XmlDocument. StringToClass deserializes
' such text into a new collection that replaces the caller's reference.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Xml
Friend Class CustomImagesPropertyAdaptor(Of T)
    Implements IPropertyAdaptor(Of CustomImageItemCollection(Of T))

    Public Function PropertyToString(ByVal fromList As CustomImageItemCollection(Of T)) As String Implements IPropertyAdaptor(Of CustomImageItemCollection(Of T)).PropertyToString
        Dim mstream As MemoryStream
        Dim serializer As XmlSerializer
        Dim reader As StreamReader
        Dim _doc As XmlDocument
        Dim sResult As String

        mstream = New MemoryStream
        ' Built from the runtime type, so a subclass is serialized with its own members; fromList
        ' must not be Nothing.
        serializer = New XmlSerializer(fromList.GetType)
        serializer.Serialize(mstream, fromList)
        mstream.Seek(0, SeekOrigin.Begin)

        reader = New StreamReader(mstream)
        sResult = reader.ReadToEnd
        reader.Close()
        mstream.Close()

        _doc = New XmlDocument
        ' Reloading with the default PreserveWhitespace of False drops the serializer's
        ' indentation, and LoadXml throws if the text is not well-formed.
        _doc.LoadXml(sResult)

        sResult = _doc.OuterXml

        Return sResult
    End Function

    Public Sub StringToClass(ByVal fromString As String, ByRef toList As CustomImageItemCollection(Of T)) Implements IPropertyAdaptor(Of CustomImageItemCollection(Of T)).StringToClass
        Dim mstream As MemoryStream
        Dim writer As StreamWriter
        Dim serializer As XmlSerializer
        mstream = New MemoryStream
        writer = New StreamWriter(mstream)
        writer.AutoFlush = True
        writer.Write(fromString)
        mstream.Seek(0, SeekOrigin.Begin)

        'Deserialize the memorystream and cast it back to a CustomImageItemCollection.
        serializer = New XmlSerializer(toList.GetType)
        ' The serializer takes its type from the incoming toList, so it must be a non-Nothing
        ' instance; TryCast gives Nothing if the result is another type.
        toList = TryCast(serializer.Deserialize(mstream), CustomImageItemCollection(Of T))
        writer.Close()
        mstream.Close()
    End Sub
End Class
