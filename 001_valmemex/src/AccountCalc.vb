' Projects the yearly payout of one income source, or of an IFA account converted into one, across
' the active choice's planning years. A report can model the client or the spouse dying at a given
' age. The constructor sizes a per-year list from the active choice's NumYears. AmountPaidInYear
' fills that list, and each year after the first grows the previous year's stored amount, so years
' must be requested in ascending order from the account's start year. Owner full-name matching and
' ages from dates of birth decide when the survivor share applies or when payout stops.
Imports System.DateTime
Imports valmemex.Entities
Public Class AccountCalc
#Region " Enums "
    Enum AccountTypeEnum
        E_IncomeSourceAccount
        E_IFAAccount
    End Enum
#End Region

#Region " Private Members "
    Private _IncomeSourceAccount As IncomeSourceAccount
    ''' <summary>
    ''' One slot per year, indexed by TheYear minus the choice's AccountStartYear; each stored value
    ''' becomes the base for the following year.
    ''' </summary>
    Private _AmountPaidInYear As List(Of Double)
    Private _AccountType As AccountTypeEnum
#End Region

#Region " ctor "
    Private ReadOnly Property _isa() As IncomeSourceAccount
        Get
            Return _IncomeSourceAccount
        End Get
    End Property
    Private ReadOnly Property _document() As DocWithChoices
        Get
            Return Globals.ActiveDocument
        End Get
    End Property

    Private ReadOnly Property _choice() As Choice
        Get
            Return Globals.ActiveDocument.ActiveChoice
        End Get
    End Property

    Public Sub New(ByVal IncomeSourceAccount As IncomeSourceAccount)
        _IncomeSourceAccount = IncomeSourceAccount
        _AmountPaidInYear = New List(Of Double)()
        ' The length is fixed from the choice that is active at construction; a year whose offset
        ' reaches NumYears cannot be stored.
        For i As Integer = 0 To _choice.NumYears - 1
            _AmountPaidInYear.Add(0.0)
        Next

        _AccountType = AccountTypeEnum.E_IncomeSourceAccount
    End Sub

    Public Sub New(ByVal IFAAccount As IFAAccount)
        ' Starts from a fresh income source at the IFA start year; the fields below are then
        ' copied or derived onto it.
        Me.New(New IncomeSourceAccount(IFAAccount.StartYear))
        With IFAAccount
            isa.Owner = .Owner
            Dim bonusamount As Double = 0
            If .BonusFlag Then
                bonusamount = .Deposit * .BonusPct
            End If
            'this code taken from spreadsheet
            isa.AnnualAmount = (.IncomeRiderAmount) * .PayoutPct

            isa.COLAFlag = .COLAFlag
            isa.COLAPct = .COLAPct
            ' Only the exact text "Individual" switches survivorship off; any other value, empty
            ' included, keeps SurvivorshipPct as the survivor share.
            If .SurvivorshipHow = "Individual" Then
                isa.SurvivorBenefitFlag = False
                isa.SurvivorBenefitPct = 0
            Else
                isa.SurvivorBenefitFlag = True
                isa.SurvivorBenefitPct = .SurvivorshipPct
            End If
        End With

        _AccountType = AccountTypeEnum.E_IFAAccount
    End Sub
#End Region

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Returns the amount spent this year for any income source or account that
    ' outlives this client. Otherwise returns zero.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function AmountPaidInYear(ByVal TheYear As Integer, ByVal ReportOptions As ReportOptions) As Double
        Dim offset As Integer
        Dim Result As Double = 0.0

        '_choice.accountstartyear is retirement year!!!
        offset = TheYear - _choice.AccountStartYear

        Dim multiplier As Double = 0.0

        ' Years outside StartYear to EndYear return 0 and leave the stored list unchanged.
        If TheYear >= _isa.StartYear And TheYear <= _isa.EndYear Then
            'Has this account started 
            If _isa.COLAFlag Then
                multiplier = _isa.COLAPct
            End If

            ' Social Security ignores death scenarios: the first year pays AnnualAmount and each
            ' later year compounds it by the COLA percentage, e.g. 20000 at 0.02 gives 20400.
            If _isa.Source = "Social Security" Then
                If TheYear - _isa.StartYear = 0 Then
                    _AmountPaidInYear(offset) = _isa.AnnualAmount
                Else
                    ' Reads the previous year's stored value, so the prior year must already have
                    ' been computed by an earlier call.
                    _AmountPaidInYear(offset) = _AmountPaidInYear(offset - 1) + (_AmountPaidInYear(offset - 1) * multiplier)
                End If

                Result = _AmountPaidInYear(offset)

                Return Result
            End If

            If TheYear - _isa.StartYear = 0 Then
                If needToHandleYearOfDeath(TheYear, ReportOptions) Then
                    ' Death in, or before, the start year makes even the first payment only the
                    ' survivor share.
                    _AmountPaidInYear(offset) = _isa.AnnualAmount * _isa.SurvivorBenefitPct
                Else
                    _AmountPaidInYear(offset) = _isa.AnnualAmount
                End If
                Result = _AmountPaidInYear(offset)
            ElseIf IsAccountClientOrSpouseAndHaveTheyDied(TheYear, ReportOptions) And _isa.SurvivorBenefitPct = 0 Then
                'if this account has no survivorship no longer pays out
                _AmountPaidInYear(offset) = 0
            Else
                ' In the death year the compounded amount is cut once to the survivor share. For
                ' example, 10000 with 0.03 COLA and 0.5 survivor gives 5150, and later years grow
                ' 5150 by 3%.
                If needToHandleYearOfDeath(TheYear, ReportOptions) Then
                    _AmountPaidInYear(offset) = (_AmountPaidInYear(offset - 1) + (_AmountPaidInYear(offset - 1) * multiplier)) * _isa.SurvivorBenefitPct
                Else
                    _AmountPaidInYear(offset) = _AmountPaidInYear(offset - 1) + (_AmountPaidInYear(offset - 1) * multiplier)
                End If
                Result = _AmountPaidInYear(offset)
            End If
        End If

        Return Result
    End Function

    Private Function IsAccountClientOrSpouseAndHaveTheyDied(ByVal TheYear As Integer, ByVal ReportOptions As ReportOptions) As Boolean
        Dim Result As Boolean = False
        ' True from the death age onward for an account owned by whoever the report says dies.
        ' Plain And evaluates every operand.
        If ReportOptions.ReportKind = ReportKindEnum.Rpt_ClientDies And IsAccountClientAccount(_isa) And _
            (ClientAgeAt(_isa, TheYear) = ReportOptions.DiesAtAge Or _
            ClientAgeAt(_isa, TheYear) > ReportOptions.DiesAtAge) Then
            Result = True
        ElseIf ReportOptions.ReportKind = ReportKindEnum.Rpt_SpouseDies AndAlso _
            (IsAccountSpouseAccount(_isa) And _
            (
            SpouseAgeAt(_isa, TheYear) = ReportOptions.DiesAtAge Or _
             SpouseAgeAt(_isa, TheYear) > ReportOptions.DiesAtAge)) Then
            Result = True

        End If
        Return Result
    End Function

    ''' <summary>
    ''' True only in the exact death-age year, or in the start year if the owner is already past
    ''' that age, so the survivor cut is not applied again.
    ''' </summary>
    Private Function needToHandleYearOfDeath(ByVal TheYear As Integer, ByVal ReportOptions As ReportOptions) As Boolean
        Dim Result As Boolean = False
        If ReportOptions.ReportKind = ReportKindEnum.Rpt_ClientDies And IsAccountClientAccount(_isa) And _
            (ClientAgeAt(_isa, TheYear) = ReportOptions.DiesAtAge Or _
            (ClientAgeAt(_isa, TheYear) > ReportOptions.DiesAtAge And TheYear = _isa.StartYear)) Then
            Result = True
        ElseIf ReportOptions.ReportKind = ReportKindEnum.Rpt_SpouseDies AndAlso _
            (IsAccountSpouseAccount(_isa) And _
            (
            SpouseAgeAt(_isa, TheYear) = ReportOptions.DiesAtAge Or _
            (SpouseAgeAt(_isa, TheYear) > ReportOptions.DiesAtAge And TheYear = _isa.StartYear))) Then
            Result = True
        End If
        Return Result
    End Function

    Private Function IsAccountClientAccount(ByVal IncomeSourceAccount As IncomeSourceAccount) As Boolean
        ' Ownership is an exact full-name string match; an account matching neither name is never
        ' reduced by a death report.
        Return IncomeSourceAccount.Owner = Globals.ActiveDocument.Client.ClientInfo.FullName
    End Function

    Private Function IsAccountSpouseAccount(ByVal IncomeSourceAccount As IncomeSourceAccount) As Boolean
        Return IncomeSourceAccount.Owner = Globals.ActiveDocument.Client.SpouseInfo.FullName
    End Function


    Private Function ClientAgeAt(ByVal IncomeSourceAccount As IncomeSourceAccount, ByVal TheYear As Integer) As Integer
        ' Age is taken at today's month and day in TheYear, so the result shifts with the date the
        ' report is run. AddYears turns 29 February into the 28th in a year that has none.
        Dim dateInYear As DateTime = Now.Date.AddYears(TheYear - Now.Year)
        Return GUIUtil.CalcAgeAt(dateInYear, _document.Client.ClientInfo.DOB)
    End Function

    Private Function SpouseAgeAt(ByVal IncomeSourceAccount As IncomeSourceAccount, ByVal TheYear As Integer) As Integer
        ' Uses the same today-anchored date as ClientAgeAt, but measured against the spouse's date
        ' of birth.
        Dim dateInYear As DateTime = Now.Date.AddYears(TheYear - Now.Year)
        Return GUIUtil.CalcAgeAt(dateInYear, _document.Client.SpouseInfo.DOB)
    End Function

    ''' <summary>
    ''' Passes straight through to the wrapped income source. Changing it affects only first-year
    ''' results; later years build on values already stored.
    ''' </summary>
    Public Property AnnualAmount() As Double
        Get
            Return _isa.AnnualAmount
        End Get
        Set(ByVal Value As Double)
            _isa.AnnualAmount = Value
        End Set
    End Property

    Public ReadOnly Property isa() As IncomeSourceAccount
        Get
            Return _isa
        End Get
    End Property
End Class
