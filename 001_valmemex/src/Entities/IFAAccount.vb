Imports System.Xml.Serialization

Namespace Entities
    ''' <summary>
    ''' An annuity paying PayoutPct of its income rider amount each year from StartYear.
    ''' Percentages are fractions (0.05 = 5%).
    ''' </summary>
    <Serializable()> Public Class IFAAccount
        ''' <summary>
        ''' Rows on the assets screen are found by this ID, so it is unique within a document:
        ''' New and Clone each take a fresh one.
        ''' </summary>
        <XmlIgnore()> Public Property IFAAccount_ID() As Long
        <XmlIgnore()> Public Property IsNew() As Boolean
        Public Property Owner() As String
        Public Property Source() As String
        Public Property Deposit() As Double
        Public Property BonusFlag() As Boolean
        Public Property BonusPct() As Double
        Public Property YearsOfDeferral() As Integer
        Public Property StartYear() As Integer
        Public Property RollUpHow() As String
        Public Property RollUpPct() As Double
        Public Property PayoutPct() As Double
        Public Property SurvivorshipHow() As String
        Public Property SurvivorshipPct() As Double
        Public Property COLAFlag() As Boolean
        Public Property COLAPct() As Double
        Public Property IncomeForLifeComment() As String

        Public Sub New()
            IFAAccount_ID = GUIUtil.GenUniqId()
        End Sub

        Public ReadOnly Property IncomeRiderAmount() As Double
            Get
                Return CalcIncomeRiderAmount(Deposit, BonusFlag, BonusPct, YearsOfDeferral, RollUpPct, RollUpHow)
            End Get
        End Property

        ''' <summary>
        ''' The deposit plus its bonus, grown over the deferral years at the roll-up rate:
        ''' "Simple" multiplies by (1 + r * n), anything else compounds by (1 + r) ^ n.
        ''' </summary>
        Public Shared Function CalcIncomeRiderAmount(ByVal Deposit As Double, ByVal BonusFlag As Boolean, ByVal BonusPct As Double,
                                                     ByVal YearsDeferred As Integer, ByVal RollUpPct As Double, ByVal RollUpHow As String) As Double
            Dim Amount As Double = Deposit
            If BonusFlag Then Amount += Deposit * BonusPct
            If RollUpHow = "Simple" Then
                Return Amount * (1 + RollUpPct * YearsDeferred)
            End If
            Return Amount * (1 + RollUpPct) ^ YearsDeferred
        End Function

        Public Function Clone() As IFAAccount
            Dim aCopy As IFAAccount = CType(MemberwiseClone(), IFAAccount)
            aCopy.IFAAccount_ID = GUIUtil.GenUniqId()
            Return aCopy
        End Function
    End Class
End Namespace
