Imports System.Xml.Serialization

Namespace Entities
    <Serializable()> Public Class BrokerDealerInfo
        ''' <summary>
        ''' The ID is left out of XML, as it is for Address.
        ''' </summary>
        <XmlIgnore()> Public Property BrokerDealerInfo_ID() As Long
        Public Property FirstName() As String
        Public Property LastName() As String
        Public Property BrokerDealerName() As String

        ' Public Sub New()
        Public Sub New()
            ' Strings start empty rather than Nothing.
            BrokerDealerInfo_ID = -1       'Id of -1 means it's not saved to the DB yet
            FirstName = ""
            LastName = ""
            BrokerDealerName = ""
        End Sub

    End Class
End Namespace
