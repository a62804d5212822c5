Imports System.IO
Imports System.Xml

Public Class SerializableDictionaryTests

    <Fact>
    Public Sub WritesItemsAndReadsThemBackAsTheReportTemplateDoes()
        Dim dict As New valmemex.SerializableDictionary(Of String, String)
        dict.Add("year", "Verdana")
        dict.Add("total", "Arial")
        Dim path As String = IO.Path.GetTempFileName()
        Dim settings As New XmlWriterSettings With {.Indent = True, .ConformanceLevel = ConformanceLevel.Auto}
        Using writer As XmlWriter = XmlWriter.Create(path, settings)
            dict.WriteXml(writer)
        End Using

        Dim back As New valmemex.SerializableDictionary(Of String, String)
        Using reader As XmlReader = XmlReader.Create(path, New XmlReaderSettings With {.ConformanceLevel = ConformanceLevel.Auto})
            back.ReadXml(reader)
        End Using
        File.Delete(path)

        Assert.Equal(2, back.Count)
        Assert.Equal("Verdana", back("year"))
        Assert.Equal("Arial", back("total"))
    End Sub

End Class
