' Fluent NHibernate class maps that tell NHibernate how to persist three entity types. Each
' constructor declares the identifier property, the mapped properties and the column lengths for
' text fields. Person links to its Address as a many-to-one reference whose operations cascade.
' Every map turns off lazy loading, so NHibernate loads these entities as real instances instead
' of proxies.
Namespace ORMapping
    Public Class IFAAccountMapping
        Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.IFAAccount)
        Public Sub New()
            ' No generator is chosen for the identifier, so Fluent NHibernate's conventions decide
            ' how IFAAccount_ID values are assigned.
            Me.Id(Function(x) x.IFAAccount_ID)
            ' Length sets the string column size used when the schema is generated from these
            ' maps.
            Me.Map(Function(x) x.Owner).Length(50)
            Me.Map(Function(x) x.Source).Length(50)
            Me.Map(Function(x) x.Deposit)
            Me.Map(Function(x) x.BonusFlag)
            Me.Map(Function(x) x.BonusPct)
            Me.Map(Function(x) x.YearsOfDeferral)
            Me.Map(Function(x) x.StartYear)
            Me.Map(Function(x) x.RollUpHow)
            Me.Map(Function(x) x.RollUpPct)
            Me.Map(Function(x) x.PayoutPct)
            Me.Map(Function(x) x.SurvivorshipHow)
            Me.Map(Function(x) x.SurvivorshipPct)
            Me.Map(Function(x) x.COLAFlag)
            Me.Map(Function(x) x.COLAPct)
            Me.Map(Function(x) x.IncomeForLifeComment).Length(120)
            ' With lazy loading off, reading an IFAAccount fills its properties at once rather
            ' than deferring them through a proxy subclass.
            Me.Not.LazyLoad()
        End Sub
    End Class

    Public Class IncomeSourceAccountMapping
        Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.IncomeSourceAccount)
        Public Sub New()
            Me.Id(Function(x) x.Account_ID)
            Me.Map(Function(x) x.Owner).Length(50)
            Me.Map(Function(x) x.Source).Length(50)
            Me.Map(Function(x) x.StartYear)
            Me.Map(Function(x) x.EndYear)
            Me.Map(Function(x) x.COLAFlag)
            Me.Map(Function(x) x.COLAPct)
            Me.Map(Function(x) x.SurvivorBenefitFlag)
            Me.Map(Function(x) x.SurvivorBenefitPct)
            Me.Map(Function(x) x.AnnualAmount)
            Me.Map(Function(x) x.IncomeForLifeComment).Length(120)
            ' Same rule as the other maps: IncomeSourceAccount rows are loaded eagerly, never
            ' proxied.
            Me.Not.LazyLoad()
        End Sub
    End Class

    Public Class PersonMapping
        Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.Person)
        Public Sub New()
            Me.Id(Function(x) x.Id)
            Me.Map(Function(x) x.FirstName).Length(35)
            Me.Map(Function(x) x.LastName).Length(35)
            Me.Map(Function(x) x.NickName).Length(50)
            Me.Map(Function(x) x.Sex).Length(5)
            Me.Map(Function(x) x.DOB)
            Me.Map(Function(x) x.SSN)
            Me.Map(Function(x) x.HomePhoneNum).Length(25)
            Me.Map(Function(x) x.WorkPhoneNum).Length(25)
            Me.Map(Function(x) x.CellPhoneNum).Length(25)
            ' Address is stored as a foreign-key reference, and Cascade.All carries saves, updates
            ' and deletes of a Person through to its Address.
            Me.References(Function(x) x.Address).Cascade.All()
            Me.Map(Function(x) x.Employer)
            Me.Map(Function(x) x.Occupation)
            Me.Map(Function(x) x.RetirementAge)

            Me.Not.LazyLoad()
        End Sub
    End Class
End Namespace
