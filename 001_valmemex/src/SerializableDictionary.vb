Imports System.Xml.Serialization
Imports System.Xml
Imports System.Xml.Schema

''' <summary>
''' Extends Dictionary so it can be written as XML. Each entry becomes an item element that holds a
''' key element and a value element, each wrapping the XmlSerializer output for its type.
''' </summary>
<XmlRoot("dictionary")> _
Public Class SerializableDictionary(Of TKey, TValue)
    Inherits Dictionary(Of TKey, TValue)
    Implements IXmlSerializable


#Region "Ctors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    ''' <summary>
    ''' Entries are written in the dictionary's enumeration order. The wrapping dictionary element
    ''' is written by the calling serializer, not here.
    ''' </summary>
    Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml

        ' Create XmlSerializeable Keys & Values

        Dim keySerializer As New XmlSerializer(GetType(TKey))
        ' Both serializers are built once per call and reused for every entry.
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        Dim K As TKey

        For Each K In Me.Keys
            writer.WriteStartElement("item")
            writer.WriteStartElement("key")
            keySerializer.Serialize(writer, K)
            writer.WriteEndElement()
            writer.WriteStartElement("value")
            valueSerializer.Serialize(writer, Me(K))
            writer.WriteEndElement()
            writer.WriteEndElement()
        Next K

    End Sub

    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        ' this method and the one below must be implemented to satisfy the compiler
        ' You may want to implement this method and add schema info for the XML
        ' serialization, but it's not necessary to allow serialization so we
        ' will just return Nothing.

        Return Nothing
    End Function

    ''' <summary>
    ''' Entries are added to whatever the dictionary already holds; nothing is cleared first.
    ''' </summary>
    Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
        ' create XmlSerializers for Key,Value types
        Dim keySerializer As New XmlSerializer(GetType(TKey))
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        ' the serializer will handle moving the XmlReader ahead to where
        ' it needs to be in order to start reading our Keys and Values

        Dim wasEmpty As Boolean = Reader.IsEmptyElement

        ' Step past the wrapper's start tag so the loop begins on the first item element, or on
        ' the wrapper's end tag when there are no items.
        Reader.Read()

        ' if this element was empty Then we're done
        If wasEmpty Then Exit Sub

        ' we read the whole structure until we finish with the enclosing
        ' element, which we check For by calling Reader.NodeType = XmlNodeType.EndElement
        While (Reader.NodeType <> XmlNodeType.EndElement)

            ' stop at the end of the input
            If reader.NodeType = XmlNodeType.None Then Exit While

            ' each loop iteration starts With the Reader indexing an <item> element

            ' we expect <item>, <key>0, </key>,<value>"ABC"</value></item>
            ' so we Start by reading, making sure we are where we think we should be
            Reader.ReadStartElement("item")

            ' Now the Reader should be indexing a <key> element
            Reader.ReadStartElement("key")
            Dim lKey As TKey = DirectCast(keySerializer.Deserialize(reader), TKey)
            reader.ReadEndElement() ' </key>

            Reader.ReadStartElement("value")
            Dim lValue As TValue = DirectCast(valueSerializer.Deserialize(reader), TValue)

            reader.ReadEndElement() ' come out of element </value>

            ' Dictionary.Add throws ArgumentException if the XML holds the same key twice.
            Me.Add(lKey, lValue)

            reader.ReadEndElement() ' </item>

            'read </item> Or pass through To next loop
            Reader.MoveToContent()
        End While

        ' Step past the wrapper's end tag too, so the caller's next member is read from there.
        If reader.NodeType = XmlNodeType.EndElement Then reader.ReadEndElement()
    End Sub

End Class
