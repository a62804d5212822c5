Imports System.IO
Imports valmemex
Imports valmemex.Entities

''' <summary>
''' Checks the document model without any screen: a save and reopen round trip, yearly income from
''' AccountCalc, the income rider formula, column header clashes and unique tab names.
''' </summary>
Public Class DocumentModelTests

    ''' <summary>
    ''' Ann Lee turns 70 this year; Bob's last name is left as CreateClient made it, and the round
    ''' trip expects his FullName to be just "Bob".
    ''' </summary>
    Private Shared Function NewDoc() As DocWithChoices
        Dim doc As New DocWithChoices
        Client.CreateClient(doc)
        doc.Client.ClientInfo.FirstName = "Ann"
        doc.Client.ClientInfo.LastName = "Lee"
        ' 1 January, so her age in a year is the same whatever today's date.
        doc.Client.ClientInfo.DOB = New Date(Now.Year - 70, 1, 1)
        doc.Client.SpouseInfo.FirstName = "Bob"
        Return doc
    End Function

    Private Shared Function SavedAndOpened(fromFolder As Boolean) As DocWithChoices
        ' Not through MySettings.CurrentDocPath's setter: its Settings.Save under Mono writes every
        ' setting not yet read as empty, which later runs read back.
        Dim oldPath As String = valmemex.My.MySettings.Default.Doc_Path
        ' Each run gets a fresh temporary folder, since Save writes under CurrentDocPath into a
        ' folder named after the client, and every run uses the same client.
        valmemex.My.MySettings.Default.Doc_Path = Path.Combine(Path.GetTempPath(), "docmodel-" & Guid.NewGuid().ToString("N"))
        Dim doc As DocWithChoices = NewDoc()
        doc.ActiveChoice.Accounts.Add(New IncomeSourceAccount(2030) With {.Owner = "Ann Lee", .Source = "Pension", .AnnualAmount = 12000, .COLAFlag = True, .COLAPct = 0.02})
        ' With no bonus and simple roll-up, 100000 * (1 + 0.05 * 4) = 120000, which is the rider
        ' amount checked after reopening.
        doc.ActiveChoice.IFAAccounts.Add(New IFAAccount With {.Owner = "Ann Lee", .Source = "Annuity", .Deposit = 100000, .RollUpHow = "Simple", .RollUpPct = 0.05, .YearsOfDeferral = 4})
        ' A second, read-only choice shows that choices beyond "(Current)" and their flags come
        ' back from the file.
        doc.Choices.Add(New Choice With {.ChoiceName = "Plan A", .IsReadOnly = True})
        Assert.True(doc.IsNew)
        doc.Save()
        Assert.False(doc.IsNew)
        ' With fromFolder the client's folder is passed and OpenDocument takes the first document
        ' file in it; errors are not shown, so a failed open returns Nothing and the asserts fail
        ' instead of a dialog waiting.
        Dim opened As DocWithChoices = DocWithChoices.OpenDocument(If(fromFolder, Path.GetDirectoryName(doc.FilePath), doc.FilePath), False)
        ' The folder is removed before Doc_Path is restored, while CurrentDocPath still names the
        ' temporary one; the reopened document is already in memory.
        Directory.Delete(MySettings.CurrentDocPath, True)
        valmemex.My.MySettings.Default.Doc_Path = oldPath
        Return opened
    End Function

    Private Shared Sub AssertSameDocument(opened As DocWithChoices)
        Assert.Equal("Ann Lee", opened.Client.ClientInfo.FullName)
        Assert.Equal(New Date(Now.Year - 70, 1, 1), opened.Client.ClientInfo.DOB.Value)
        Assert.Equal("Bob", opened.Client.SpouseInfo.FullName)
        Assert.Same(opened, opened.Client.DocWithChoices)
        ' There is exactly one "(Current)", because the ChoicesArray setter replaces the list New
        ' began with instead of adding to it.
        Assert.Equal({"(Current)", "Plan A"}, opened.Choices.Select(Function(c) c.ChoiceName).ToArray())
        Assert.True(opened.FindChoice("Plan A").IsReadOnly)
        Dim acct As IncomeSourceAccount = opened.ActiveChoice.Accounts.Single()
        ' The values are compared as text so one assert covers strings, years and amounts; EndYear
        ' was never set and comes from the constructor.
        Assert.Equal({"Ann Lee", "Pension", "2030", "9999", "12000", "0.02"}, {acct.Owner, acct.Source, acct.StartYear.ToString(), acct.EndYear.ToString(), acct.AnnualAmount.ToString(), acct.COLAPct.ToString()})
        Assert.Equal(120000, opened.ActiveChoice.IFAAccounts.Single().IncomeRiderAmount, 6)
    End Sub

    <Fact>
    Public Sub DocumentReopenedFromItsFileKeepsClientAccountsAndChoices()
        AssertSameDocument(SavedAndOpened(False))
    End Sub

    <Fact>
    Public Sub DocumentReopenedFromItsFolderKeepsClientAccountsAndChoices()
        AssertSameDocument(SavedAndOpened(True))
    End Sub

    ' Years asked in order from the start, as the report does.
    Private Shared Function Yearly(acct As IncomeSourceAccount, opts As ReportOptions) As Double()
        Dim doc As DocWithChoices = NewDoc()
        doc.ActiveChoice.Accounts.Add(acct)
        Globals.ActiveDocument = doc
        Dim calc As New AccountCalc(acct)
        Return Enumerable.Range(acct.StartYear, 4).Select(Function(y) calc.AmountPaidInYear(y, opts)).ToArray()
    End Function

    <Fact>
    Public Sub IncomeGrowsByItsCOLAEachYear()
        Dim acct As New IncomeSourceAccount(Now.Year) With {.Owner = "Ann Lee", .Source = "Pension", .AnnualAmount = 10000, .COLAFlag = True, .COLAPct = 0.03}
        ' COLA compounds as 10000 * 1.03 ^ n for n = 0 to 3, rounded to cents.
        Assert.Equal({10000, 10300, 10609, 10927.27}, Yearly(acct, New ReportOptions).Select(Function(v) Math.Round(v, 2)))
    End Sub

    <Fact>
    Public Sub SurvivorGetsTheShareFromTheOwnersDeathYear()
        Dim acct As New IncomeSourceAccount(Now.Year) With {.Owner = "Ann Lee", .Source = "Pension", .AnnualAmount = 10000, .COLAFlag = True, .COLAPct = 0.03, .SurvivorBenefitFlag = True, .SurvivorBenefitPct = 0.5}
        Dim opts As New ReportOptions With {.ReportKind = ReportKindEnum.Rpt_ClientDies, .ClientDiesAtAge = 72}
        ' Ann is 70 this year and dies at 72, in the third year; from then the survivor gets half:
        ' 10609 * 0.5 = 5304.5 and 10927.27 * 0.5 = 5463.64.
        Assert.Equal({10000, 10300, 5304.5, 5463.64}, Yearly(acct, opts).Select(Function(v) Math.Round(v, 2)))
    End Sub

    <Fact>
    Public Sub SocialSecurityIgnoresTheDeathAndKeepsGrowing()
        Dim acct As New IncomeSourceAccount(Now.Year) With {.Owner = "Ann Lee", .Source = "Social Security", .AnnualAmount = 10000, .COLAFlag = True, .COLAPct = 0.03, .SurvivorBenefitPct = 0.5}
        Dim opts As New ReportOptions With {.ReportKind = ReportKindEnum.Rpt_ClientDies, .ClientDiesAtAge = 72}
        ' These are the same amounts as a COLA-only income, though a death at 72 and a 0.5 share
        ' are given.
        Assert.Equal({10000, 10300, 10609, 10927.27}, Yearly(acct, opts).Select(Function(v) Math.Round(v, 2)))
    End Sub

    <Fact>
    Public Sub IncomeRiderGrowsDepositAndBonusCompoundOrSimple()
        ' The bonus comes first: 100000 + 10% = 110000. Compounded that is 110000 * 1.05 ^ 5,
        ' simple gives 110000 * 1.25 = 137500, and without the bonus 100000 * 1.25 = 125000;
        ' "Compound" is just any value other than "Simple".
        Assert.Equal(110000 * 1.05 ^ 5, IFAAccount.CalcIncomeRiderAmount(100000, True, 0.1, 5, 0.05, "Compound"), 6)
        Assert.Equal(137500, IFAAccount.CalcIncomeRiderAmount(100000, True, 0.1, 5, 0.05, "Simple"), 6)
        Assert.Equal(125000, IFAAccount.CalcIncomeRiderAmount(100000, False, 0.1, 5, 0.05, "Simple"), 6)
    End Sub

    <Fact>
    Public Sub ColumnHeaderMustBeUniqueAcrossBothAccountKindsExceptTheEditedOne()
        Dim doc As DocWithChoices = NewDoc()
        Dim pension As New IncomeSourceAccount With {.Owner = "Ann Lee", .Source = "Pension"}
        Dim annuity As New IFAAccount With {.Owner = "Ann Lee", .Source = "Annuity"}
        doc.ActiveChoice.Accounts.Add(pension)
        doc.ActiveChoice.IFAAccounts.Add(annuity)
        ' A new account named "Ann Lee - Annuity" clashes with the annuity although the kinds
        ' differ, and renaming the annuity to Pension clashes with the pension.
        Assert.False(doc.IsColumnHeaderUnique(New IncomeSourceAccount, "Ann Lee", "Annuity"))
        Assert.False(doc.IsColumnHeaderUnique(annuity, "Ann Lee", "Pension"))
        ' The annuity's own header does not count against it, since it is the account being
        ' edited.
        Assert.True(doc.IsColumnHeaderUnique(annuity, "Ann Lee", "Annuity"))
        Assert.True(doc.IsColumnHeaderUnique(New IFAAccount, "Bob", "Pension"))
    End Sub

    <Fact>
    Public Sub TabNameIsMadeUnique()
        Dim doc As New DocWithChoices
        Assert.Equal("(Current) - Copy", doc.MakeTabNameUnique("(Current)", " - Copy"))
        doc.Choices.Add(New Choice With {.ChoiceName = "Plan A"})
        ' Plan A is taken, so the name gets a " (2)"-style suffix; only the prefix, and that no
        ' choice has the name, are checked.
        Dim name As String = doc.MakeTabNameUnique("Plan A", "")
        Assert.StartsWith("Plan A", name)
        Assert.Null(doc.FindChoice(name))
    End Sub

End Class
