' Maps clients, loaded eagerly. The client and spouse info references cascade all operations, and
' the comment and concerns columns hold up to 2048 characters. Seven checklist fields use the
' default column mapping taken from their property types.
Namespace ORMapping
Public Class ClientMapper
    Inherits FluentNHibernate.Mapping.ClassMap(Of valmemex.Entities.Client)

    Public Sub New()
        Id(Function(x) x.Client_ID)

        References(Function(x) x.ClientInfo).Cascade.All()
        References(Function(x) x.SpouseInfo).Cascade.All()
        Map(Function(x) x.Comment).Length(2048)
        Map(Function(x) x.FinancialConcerns).Length(2048)
        Map(Function(x) x.ChkLstAnnuityStatements)
        Map(Function(x) x.ChkLstBrokerageStatements)
        Map(Function(x) x.ChkLstMutualFundStatements)
        Map(Function(x) x.ChkLstSocialSecurityStatements)
        Map(Function(x) x.ChkLstRetirementAccountStatements)
        Map(Function(x) x.ChkLstLifeInsurancePolicies)
        Map(Function(x) x.ChkLstLastYearsTaxReturn)

        [Not].LazyLoad()
    End Sub
End Class
End Namespace
