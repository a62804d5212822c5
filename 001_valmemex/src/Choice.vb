Imports System.Xml.Serialization

''' <summary>
''' Holds one year's accounts; Clone makes the copy for the next year.
''' </summary>
<Serializable()> Public Class Choice : Implements ICloneable
    Public Property ChoiceName() As String
    Public Property Accounts() As List(Of Entities.IncomeSourceAccount)
    Public Property IFAAccounts() As List(Of Entities.IFAAccount)
    Public Property ReportOptions() As Entities.ReportOptions

    '--------------------------------------------
    'Property: Has this Choice been saved to the DB already?
    '--------------------------------------------
    Public Property IsReadOnly() As Boolean

    ' Public Sub New()
    '   Initialize Data Members (to avoid Null Pointer)
    Public Sub New()
        ChoiceName = "(def)"
        Accounts = New List(Of Entities.IncomeSourceAccount)
        IFAAccounts = New List(Of Entities.IFAAccount)
        ReportOptions = New Entities.ReportOptions
        IsReadOnly = False
    End Sub

    '--------------------------------------------
    'Function: Make a copy for each year
    '--------------------------------------------
    Public Function Clone() As Choice
        ' New Choice already creates empty lists and ReportOptions, so the Clear calls below
        ' find nothing to remove.
        Dim aCopy As New Choice
        ' Copy all the stuff that doesn't change
        aCopy.ChoiceName = ChoiceName
        ' Cloned so that yearly copies never share one ReportOptions object.
        aCopy.ReportOptions = ReportOptions.Clone()

        ' Copy all the Income Source Accounts (these change each year)
        ' Should just did we store them in a SortedList
        aCopy.Accounts.Clear()
        For Each anAcct As Entities.IncomeSourceAccount In Accounts
            ' Each account is cloned, so editing one year's account leaves every other year
            ' unchanged.
            aCopy.Accounts.Add(anAcct.Clone())
        Next

        ' Copy all the IFA Accounts (these change each year)
        ' Should just did we store them in a SortedList
        aCopy.IFAAccounts.Clear()
        For Each anAcct As Entities.IFAAccount In IFAAccounts
            aCopy.IFAAccounts.Add(anAcct.Clone())
        Next

        ' Copy the boolean values
        aCopy.IsReadOnly = IsReadOnly
        Return aCopy
    End Function

    ' Implement the ICloneable
    Function cloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function


    '--------------------------------------------
    'Function: What is the Index number in the list of IFAAccounts
    '          for each of these IFA Accounts?  Return -1 if not in here at all.
    '--------------------------------------------
    Public Function GetIFAAccountIdx(ByVal oIFAAccount As Entities.IFAAccount) As Integer
        GetIFAAccountIdx = -1       ' Default to Not found
        For Idx As Integer = 0 To IFAAccounts.Count - 1
            ' Is compares references, so an equal but separate copy, such as one made by
            ' Clone, returns -1.
            If oIFAAccount Is IFAAccounts(Idx) Then
                GetIFAAccountIdx = Idx
                Exit For
            End If
        Next
    End Function

    '-------------------------------------------
    'Property: Starting year of investment
    '-------------------------------------------
    Public ReadOnly Property AccountStartYear As Integer
        Get
            ' 99999 is a sentinel. With no accounts, or all accounts starting after the
            ' current year, the result is MyNow.Year. The start year is never later than the
            ' current year.
            AccountStartYear = 99999
            For Each anAcct As Entities.IncomeSourceAccount In Accounts
                If anAcct.StartYear < AccountStartYear Then
                    AccountStartYear = anAcct.StartYear
                End If
            Next
            For Each anAcct As Entities.IFAAccount In IFAAccounts
                If anAcct.StartYear < AccountStartYear Then
                    AccountStartYear = anAcct.StartYear
                End If
            Next
            If AccountStartYear > MyNow.Year Then AccountStartYear = MyNow.Year
        End Get
    End Property

    '-------------------------------------------
    'Property: Ending year of investment
    '  NOTE: We use 9999 (Forever) for ending years
    '        when there is no ending year.
    '-------------------------------------------
    Public ReadOnly Property AccountEndYear As Integer
        Get
            AccountEndYear = 0
            For Each anAcct As Entities.IncomeSourceAccount In Accounts
                ' 9999 means the account has no end year; one such account ends the scan.
                If anAcct.EndYear = cslib.YearAgeCbo.NO_END_YEAR Then
                    AccountEndYear = anAcct.EndYear
                    Exit For
                ElseIf anAcct.EndYear > AccountEndYear Then
                    AccountEndYear = anAcct.EndYear
                End If
            Next
            ' IFA Accounts are perpetual
            If IFAAccounts.Count > 0 Then
                ' Any IFA account makes the plan open-ended.
                AccountEndYear = cslib.YearAgeCbo.NO_END_YEAR
            End If

            ' If there are no income sources (but something else was added)
            If (AccountEndYear = 0) OrElse (AccountEndYear = cslib.YearAgeCbo.NO_END_YEAR) Then
                ' An open-ended or empty plan runs MAX_YEARS years from the start year, so
                ' NumYears is then exactly MAX_YEARS.
                AccountEndYear = AccountStartYear + MAX_YEARS - 1
            End If
        End Get
    End Property

    ' Total Number of years in the plan
    Public ReadOnly Property NumYears As Integer
        Get
            ' The count is inclusive: when start and end fall in the same year, it is 1.
            Return AccountEndYear - AccountStartYear + 1
        End Get
    End Property

End Class
