' Maps documents: file path, owner, a version column defaulting to 1, and a client plus two
' account collections whose changes cascade from the document.
Namespace ORMapping
Public Class DocumentMapping
    Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.Document)

    Public Sub New()
        Id(Function(x) x.Document_ID)

        Map(Function(x) x.FilePath).Length(1024)
        Map(Function(x) x.Owner).Length(50)
        Map(Function(x) x.DbVersion).Default("1")
        References(Function(x) x.Client).Cascade.All()
        HasMany(Function(x) x.IFAAccounts).Cascade.All()
        HasMany(Function(x) x.Accounts).Cascade.All()

        [Not].LazyLoad()
    End Sub
End Class
End Namespace
