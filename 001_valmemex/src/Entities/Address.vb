Imports System.Xml.Serialization

Namespace Entities
    <Serializable()> Public Class Address
        ''' <summary>
        ''' The ID is left out of XML because it only has meaning in this database.
        ''' </summary>
        <XmlIgnore()> Public Property Address_ID() As Long
        Public Property Line1() As String
        Public Property Line2() As String
        Public Property City() As String
        Public Property State() As String
        Public Property ZipCode() As String

        ' Public Sub New()
        Public Sub New()
            ' Strings start empty rather than Nothing so callers can read and join them without
            ' null checks.
            Address_ID = -1       'Id of -1 means it's not saved to the DB yet
            Line1 = ""
            Line2 = ""
            City = ""
            State = ""
            ZipCode = ""
        End Sub

    End Class
End Namespace
