Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Gives the dictionary a property followed by another member, so the XmlSerializer round trip
''' below also shows that reading the dictionary leaves the reader at the next element.
''' </summary>
Public Class TemplateHolder
    Public Property Styles As valmemex.SerializableDictionary(Of String, String)
    Public Property Name As String
End Class

Public Class SerializableDictionaryTests

    <Fact>
    Public Sub WritesItemsAndReadsThemBackAsTheReportTemplateDoes()
        Dim dict As New valmemex.SerializableDictionary(Of String, String)
        dict.Add("year", "Verdana")
        dict.Add("total", "Arial")
        Dim path As String = IO.Path.GetTempFileName()
        ' ConformanceLevel.Auto lets the writer accept whatever WriteXml emits at the top level,
        ' since the test writes no enclosing element of its own; the reader is given the same
        ' level so it accepts that same shape.
        Dim settings As New XmlWriterSettings With {.Indent = True, .ConformanceLevel = ConformanceLevel.Auto}
        Using writer As XmlWriter = XmlWriter.Create(path, settings)
            dict.WriteXml(writer)
        End Using

        Dim back As New valmemex.SerializableDictionary(Of String, String)
        Using reader As XmlReader = XmlReader.Create(path, New XmlReaderSettings With {.ConformanceLevel = ConformanceLevel.Auto})
            back.ReadXml(reader)
        End Using
        ' The temporary file is deleted before the assertions, so a failing assertion does not
        ' leave it behind.
        File.Delete(path)

        Assert.Equal(2, back.Count)
        Assert.Equal("Verdana", back("year"))
        Assert.Equal("Arial", back("total"))

        ' As a member, followed by another one.
        Dim serializer As New XmlSerializer(GetType(TemplateHolder))
        Dim xml As New StringWriter
        serializer.Serialize(xml, New TemplateHolder With {.Styles = dict, .Name = "mine"})
        Dim holder As TemplateHolder = CType(serializer.Deserialize(New StringReader(xml.ToString())), TemplateHolder)
        Assert.Equal("Arial", holder.Styles("total"))
        ' Name can only come back as "mine" if the dictionary's ReadXml consumed exactly its own
        ' element and nothing past it.
        Assert.Equal("mine", holder.Name)
    End Sub

End Class
