' Maps the Address entity with an identifier and five length-limited text columns (State holds two
' characters). Addresses are loaded eagerly.
Namespace ORMapping
Public Class AddressMapping
    Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.Address)

    Public Sub New()
        Id(Function(x) x.Address_ID)

        Map(Function(x) x.Line1).Length(65)
        Map(Function(x) x.Line2).Length(65)
        Map(Function(x) x.City).Length(50)
        Map(Function(x) x.State).Length(2)
        Map(Function(x) x.ZipCode).Length(15)

        [Not].LazyLoad()
    End Sub
End Class
End Namespace
