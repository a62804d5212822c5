Imports System.Xml.Serialization

Namespace Entities
    ''' <summary>
    ''' A yearly income (Social Security, a pension...). EndYear 9999 means it never ends.
    ''' Percentages are fractions (0.03 = 3%).
    ''' </summary>
    <Serializable()> Public Class IncomeSourceAccount
        <XmlIgnore()> Public Property Account_ID() As Long
        Public Property Owner() As String
        Public Property Source() As String
        Public Property StartYear() As Integer
        Public Property EndYear() As Integer
        Public Property COLAFlag() As Boolean
        Public Property COLAPct() As Double
        Public Property SurvivorBenefitFlag() As Boolean
        Public Property SurvivorBenefitPct() As Double
        Public Property AnnualAmount() As Double
        Public Property IncomeForLifeComment() As String

        Public Sub New()
            Me.New(MyNow.Year)
        End Sub

        Public Sub New(ByVal StartYear As Integer)
            Account_ID = -1       'Id of -1 means it's not saved to the DB yet
            Owner = ""
            Source = ""
            Me.StartYear = StartYear
            EndYear = cslib.YearAgeCbo.NO_END_YEAR
            IncomeForLifeComment = ""
        End Sub

        Public Function Clone() As IncomeSourceAccount
            Return CType(MemberwiseClone(), IncomeSourceAccount)
        End Function
    End Class
End Namespace
