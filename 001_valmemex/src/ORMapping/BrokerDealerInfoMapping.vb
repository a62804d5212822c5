' Maps broker-dealer records: an identifier, two 50-character name columns and a 75-character firm
' name. Records are loaded eagerly.
Namespace ORMapping
Public Class BrokerDealerInfoMapping
    Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.BrokerDealerInfo)

    Public Sub New()
        Id(Function(x) x.BrokerDealerInfo_ID)

        Map(Function(x) x.FirstName).Length(50)
        Map(Function(x) x.LastName).Length(50)
        Map(Function(x) x.BrokerDealerName).Length(75)

        [Not].LazyLoad()
    End Sub
End Class
End Namespace
