Imports System.Xml.Serialization

Namespace Entities
<Serializable()> Public Class Client
    <XmlIgnore()> Public Property Client_ID() As Long
    Public Property ClientInfo() As Person
    Public Property SpouseInfo() As Person
    Public Property Comment() As String
    Public Property FinancialConcerns() As String
    Public Property ChkLstAnnuityStatements() As Boolean
    Public Property ChkLstBrokerageStatements() As Boolean
    Public Property ChkLstMutualFundStatements() As Boolean
    Public Property ChkLstSocialSecurityStatements() As Boolean
    Public Property ChkLstRetirementAccountStatements() As Boolean
    Public Property ChkLstLifeInsurancePolicies() As Boolean
    Public Property ChkLstLastYearsTaxReturn() As Boolean
    ''' <summary>
    ''' Left out of XML so serialising does not loop back through the parent.
    ''' </summary>
    <XmlIgnore()> Public Property Document() As Document          'Pointer back to parent document (1-1 relationship)
    <XmlIgnore()> Public Property DocWithChoices() As DocWithChoices

    ' Public Shared Function CreateClient() As Client
    '   Initailze the fields so there is no NULL pointers
    '   Insert this into the Document also
    Public Shared Function CreateClient(ByVal TheDocument As DocWithChoices) As Client
        ' Both Person objects are created so screens can use SpouseInfo without a null check.
        CreateClient = New Client
        CreateClient.ClientInfo = New Person
        CreateClient.SpouseInfo = New Person
        CreateClient.DocWithChoices = TheDocument
        ' This links both ways and replaces any Client the document already had.
        TheDocument.Client = CreateClient
    End Function

    ' Save Method
    Public Sub Save()
        ' Needs DocWithChoices, which only CreateClient sets; a Client made with New alone has
        ' none.
        Me.DocWithChoices.Save()
    End Sub
End Class

Public Class Group
    Public GroupName As String      'Name of the group
End Class
End Namespace
