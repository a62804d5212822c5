Imports System.IO
Imports valmemex
Imports valmemex.Entities

''' <summary>
''' The income-sources and income-from-assets screens, joined by FormManager as the program joins
''' them once the licence check has let the user in, on a client's document saved in a fresh folder.
''' </summary>
<Collection("Settings")>
Public Class IncomeScreensTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder per test instance, named with a GUID, so no two runs share client folders;
    ''' Dispose removes it.
    ''' </summary>
    Private ReadOnly _docDir As String = Path.Combine(Path.GetTempPath(), "income-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Doc_Path is captured before the constructor points the program at a new document folder, so
    ''' that Dispose can put the setting back for the other classes in the "Settings" collection.
    ''' </summary>
    Private ReadOnly _oldDocPath As String = valmemex.My.MySettings.Default.Doc_Path

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It saves a client
    ''' with a spouse, then opens that client through the main form's list, which leaves it as
    ''' Globals.ActiveDocument for the screens below.
    ''' </summary>
    Public Sub New()
        ' Joined with "\" as the default document folder is (MONO_IOMAP maps it).
        LetInBehindTheLicence(_docDir & "\docs")
        Globals.FormManager.SwitchToMainForm()
        Dim doc As New DocWithChoices
        Client.CreateClient(doc)
        doc.Client.ClientInfo.FirstName = "Ann"
        doc.Client.ClientInfo.LastName = "Lee"
        ' The client is 60 and retires at 65, so the start years checked below come out as
        ' Now.Year + 5.
        doc.Client.ClientInfo.DOB = New Date(Now.Year - 60, 1, 1)
        doc.Client.ClientInfo.RetirementAge = 65
        doc.Client.SpouseInfo.FirstName = "Bob"
        doc.Client.SpouseInfo.LastName = "Lee"
        doc.Client.SpouseInfo.DOB = New Date(Now.Year - 62, 1, 1)
        ' Save has to come before the main form is activated, because activation fills
        ' lstRecentFiles from the document folder; the one saved client then sits at index 0.
        doc.Save()
        ' Opened from the main form's list of client folders, as a user opens it.
        Raise(Globals.FormManager.MainForm, "OnActivated", EventArgs.Empty)
        Globals.FormManager.MainForm.lstRecentFiles.SelectedIndex = 0
        Raise(Globals.FormManager.MainForm.lstRecentFiles, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns to the main form first so the document screens close the way the program closes
    ''' them. It then deletes the opened client's folder and the temp folder, and restores Doc_Path.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Globals.FormManager.SwitchToMainForm()
        Globals.FormManager.MainForm.Hide()
        ' The client folder is deleted with everything in it. _docDir is then removed without
        ' recursion, which succeeds only if nothing else is left in it.
        Directory.Delete(MySettings.CurrentDocPath, True)
        If Directory.Exists(_docDir) Then Directory.Delete(_docDir)
        valmemex.My.MySettings.Default.Doc_Path = _oldDocPath
    End Sub

    ''' <summary>
    ''' Reopens the active document's file from disk rather than using the copy in memory, so
    ''' asserts on its result check what was actually written.
    ''' </summary>
    Private Shared Function Saved() As Choice
        Return DocWithChoices.OpenDocument(Globals.ActiveDocument.FilePath, False).ActiveChoice
    End Function

    ' The tab strip's way in: the switch, then the activation a window manager raises.
    Private Shared Function IncomeSources() As IncomeSourcesForm
        Globals.FormManager.SwitchToIncomeSources()
        ' Single fails the test unless exactly one income-sources screen is open after the switch.
        Dim screen As IncomeSourcesForm = Application.OpenForms.OfType(Of IncomeSourcesForm)().Single()
        Raise(screen, "OnActivated", EventArgs.Empty)
        Return screen
    End Function

    ''' <summary>
    ''' Enters one income source through the same New, type and Save path a user takes; monthly is
    ''' the text typed into the amount box.
    ''' </summary>
    Private Shared Sub AddIncome(screen As IncomeSourcesForm, source As String, monthly As String)
        screen.btnNew.PerformClick()
        screen.cbSource.Text = source
        screen.txtAmount.Text = monthly
        screen.btnSave.PerformClick()
    End Sub

    ''' <summary>
    ''' The detail editor is a user control inside gboxAccountDetails. It is returned through ByRef
    ''' so a test can type into its fields and also click the form's list buttons.
    ''' </summary>
    Private Shared Function Assets(ByRef details As IncomeFromAssetUC) As IncomeFromAssetsForm
        Globals.FormManager.SwitchToIFAAccount()
        Dim screen As IncomeFromAssetsForm = Application.OpenForms.OfType(Of IncomeFromAssetsForm)().Single()
        details = screen.gboxAccountDetails.Controls.OfType(Of IncomeFromAssetUC)().Single()
        Return screen
    End Function

    ''' <summary>
    ''' Reads one grid column as strings, in display order, so it can be compared with an expected
    ''' array.
    ''' </summary>
    Private Shared Function GridColumn(grid As DataGridView, col As Integer) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
    End Function

    <Fact>
    Public Sub NewIncomeSourceTakesAMonthlyAmountAndIsSavedYearly()
        Dim screen As IncomeSourcesForm = IncomeSources()
        screen.btnNew.PerformClick()
        screen.cbSource.Text = "Pension"
        screen.txtAmount.Text = "1,500"
        ' The yearly label updates as the amount is typed, before any Save: 1,500 a month × 12
        ' gives $18,000.00.
        Assert.Equal("$18,000.00", screen.lblYearlyAmount.Text)
        screen.cbCOLA.Text = "Yes"
        screen.cbCOLAPct.Text = "3%"
        screen.btnSave.PerformClick()

        ' The saved account holds the yearly amount (18000), the COLA as a fraction (3% gives
        ' 0.03) and a start year five years ahead, when the 60-year-old client reaches 65.
        Dim acct As IncomeSourceAccount = Saved().Accounts.Single()
        Assert.Equal({"Ann Lee", "Pension", "18000", "0.03", (Now.Year + 5).ToString()},
                     {acct.Owner, acct.Source, acct.AnnualAmount.ToString(), acct.COLAPct.ToString(), acct.StartYear.ToString()})
        ' The grid's third column shows the monthly figure, 18000 / 12 = 1500, not the yearly one
        ' that was saved.
        Assert.Equal({"1500"}, GridColumn(screen.dgvAccountList, 2))
    End Sub

    <Fact>
    Public Sub CopyNeedsItsOwnOwnerAndSourceBeforeItCanBeSaved()
        Dim screen As IncomeSourcesForm = IncomeSources()
        AddIncome(screen, "Rental", "1000")
        ' Copy fills the source with a "-copy" suffix. Setting it back to "Rental" under the same
        ' owner makes a duplicate, so Save stays disabled and the warning shows until the owner
        ' changes to the spouse.
        screen.btnCopy.PerformClick()
        Assert.Equal("Rental-copy", screen.cbSource.Text)
        screen.cbSource.Text = "Rental"
        Assert.False(screen.btnSave.Enabled)
        Assert.True(screen.lblDuplicateAccountNamesWarning.Visible)
        screen.cbOwner.Text = "Bob Lee"
        Assert.True(screen.btnSave.Enabled)
        screen.btnSave.PerformClick()
        ' The saved order keeps the original first and the copy second.
        Assert.Equal({"Ann Lee - Rental", "Bob Lee - Rental"}, Saved().Accounts.Select(Function(a) a.Owner & " - " & a.Source))
    End Sub

    <Fact>
    Public Sub EditCancelRestoresMovesReorderAndDeleteIsSaved()
        Dim screen As IncomeSourcesForm = IncomeSources()
        AddIncome(screen, "Pension", "1000")
        AddIncome(screen, "Rental", "500")

        ' Edit acts on the selected row, which after the second AddIncome is Rental. Cancel brings
        ' back its monthly 500 as currency, and the account in memory still holds 500 × 12 = 6000.
        screen.btnEdit.PerformClick()
        screen.txtAmount.Text = "9"
        screen.btnCancel.PerformClick()
        Assert.Equal("$500.00", screen.txtAmount.Text)
        Assert.Equal(6000, Globals.ActiveDocument.ActiveChoice.Accounts(1).AnnualAmount)

        ' Moving Rental up puts it first, and Move Up is then disabled at the top. Move Down
        ' restores the order in the active document as well as in the grid.
        screen.btnMoveUp.PerformClick()
        Assert.Equal({"Rental", "Pension"}, GridColumn(screen.dgvAccountList, 1))
        Assert.False(screen.btnMoveUp.Enabled)
        screen.btnMoveDown.PerformClick()
        Assert.Equal({"Pension", "Rental"}, Globals.ActiveDocument.ActiveChoice.Accounts.Select(Function(a) a.Source))

        ' Delete removes Rental, the row still selected after moving back down, and the removal
        ' reaches the file without a separate Save click.
        screen.btnDelete.PerformClick()
        Assert.Equal({"Pension"}, GridColumn(screen.dgvAccountList, 1))
        Assert.Equal({"Pension"}, Saved().Accounts.Select(Function(a) a.Source))
    End Sub

    <Fact>
    Public Sub NewAnnuityShowsItsIncomeRiderValueAndIsSaved()
        ' Assets fills this through ByRef.
        Dim details As IncomeFromAssetUC = Nothing
        Dim screen As IncomeFromAssetsForm = Assets(details)
        screen.btnNew.PerformClick()
        details.txtDeposit.Text = "100000"
        details.cbBonus.Text = "Yes"
        details.cbBonusPct.Text = "10%"
        details.YearsDeferredCbo1.Text = "5"
        details.cbRollUpPct.Text = "5%"
        ' (100,000 + 10% bonus) grown 5 years at 5% compound.
        Assert.Equal("$140,390.97", details.lblIncomeRiderValue.Text)
        ' Simple roll-up adds 5% of the same 110,000 each year: 110,000 × (1 + 5 × 0.05) =
        ' 137,500.
        details.cbRollUpHow.Text = "Simple"
        Assert.Equal("$137,500.00", details.lblIncomeRiderValue.Text)
        details.cbPayoutPct.Text = "5%"
        details.cbSurvivorshipHow.Text = "Joint"
        details.cbSurvivorshipPct.Text = "50%"
        ' The first annuity is given the title "Solution #1". Percentages are stored as fractions,
        ' so 10% gives 0.1 and 50% gives 0.5.
        details.btnSave.PerformClick()

        Dim acct As IFAAccount = Saved().IFAAccounts.Single()
        Assert.Equal({"Ann Lee", "Solution #1", "100000", "0.1", "5", (Now.Year + 5).ToString(), "Simple", "0.05", "0.05", "Joint", "0.5"},
                     {acct.Owner, acct.Source, acct.Deposit.ToString(), acct.BonusPct.ToString(), acct.YearsOfDeferral.ToString(), acct.StartYear.ToString(),
                      acct.RollUpHow, acct.RollUpPct.ToString(), acct.PayoutPct.ToString(), acct.SurvivorshipHow, acct.SurvivorshipPct.ToString()})
        ' The grid's third column holds the income rider value as a number, compared to six
        ' decimal places.
        Assert.Equal(137500.0, CDbl(screen.dgvAccountList.Rows(0).Cells(2).Value), 6)
    End Sub

    <Fact>
    Public Sub AnnuityPercentagesAreAcceptedAboveZeroUpToTheirLimits()
        Dim details As IncomeFromAssetUC = Nothing
        Dim screen As IncomeFromAssetsForm = Assets(details)
        screen.btnNew.PerformClick()
        details.cbBonus.Text = "Yes"
        details.cbCOLA.Text = "Yes"
        ' Each box is tried at its Globals maximum, which must be accepted, and at one point
        ' above, which must set an error and disable Save.
        Dim limits As New Dictionary(Of ComboBox, Double) From {{details.cbBonusPct, Globals.MaxBonusPct100}, {details.cbRollUpPct, Globals.MaxRollupPct100},
                                                                {details.cbPayoutPct, Globals.MaxPayoutPct100}, {details.cbCOLAPct, Globals.MaxCOLAPct100}}
        For Each box As ComboBox In limits.Keys
            box.Text = limits(box) & "%"
            Assert.Equal("", details.ErrorProvider1.GetError(box))
            Assert.True(details.btnSave.Enabled)
            box.Text = (limits(box) + 1) & "%"
            Assert.NotEqual("", details.ErrorProvider1.GetError(box))
            Assert.False(details.btnSave.Enabled)
            ' Resetting to 2.5% clears this box's error before the next box is tried, so each
            ' check sees only one invalid box; all of these boxes end at 2.5%.
            box.Text = "2.5%"
        Next
        ' A percentage below one keeps its % sign's meaning.
        details.cbCOLAPct.Text = "0.5%"
        ' Validating is raised by hand because no focus change happens in the test to raise it
        ' before Save.
        Raise(details.cbCOLAPct, "OnValidating", New ComponentModel.CancelEventArgs())
        details.btnSave.PerformClick()
        ' The three boxes left at 2.5% save as 0.025, and COLA at 0.5% saves as 0.005, not 0.5.
        Assert.Equal({0.025, 0.025, 0.025, 0.005}, Saved().IFAAccounts.Select(Function(a) {a.BonusPct, a.RollUpPct, a.PayoutPct, a.COLAPct}).Single())
    End Sub

    <Fact>
    Public Sub AnnuityCopyIsSavedUnderItsOwnTitleThenMovedEditedCancelledAndDeleted()
        Dim details As IncomeFromAssetUC = Nothing
        Dim screen As IncomeFromAssetsForm = Assets(details)
        screen.btnNew.PerformClick()
        details.txtDeposit.Text = "1000"
        details.btnSave.PerformClick()

        ' The copy starts with Save disabled. Changing its title and deposit enables it again.
        screen.btnCopy.PerformClick()
        Assert.False(details.btnSave.Enabled)
        details.cbSource.Text = "Solution #2"
        details.txtDeposit.Text = "2000"
        Assert.True(details.btnSave.Enabled)
        details.btnSave.PerformClick()
        Assert.Equal({"Solution #1", "Solution #2"}, GridColumn(screen.dgvAccountList, 1))
        Assert.Equal({1000.0, 2000.0}, Saved().IFAAccounts.Select(Function(a) a.Deposit))

        ' After Move Up the copy comes first. Edit and Cancel restore its saved deposit of 2,000
        ' as currency, and Delete then removes it, leaving "Solution #1" in both the grid and the
        ' file.
        screen.btnMoveUp.PerformClick()
        Assert.Equal({"Solution #2", "Solution #1"}, Globals.ActiveDocument.ActiveChoice.IFAAccounts.Select(Function(a) a.Source))

        screen.btnEdit.PerformClick()
        details.txtDeposit.Text = "5"
        details.btnCancel.PerformClick()
        Assert.Equal("$2,000.00", details.txtDeposit.Text)

        screen.btnDelete.PerformClick()
        Assert.Equal({"Solution #1"}, GridColumn(screen.dgvAccountList, 1))
        Assert.Equal({"Solution #1"}, Saved().IFAAccounts.Select(Function(a) a.Source))
    End Sub

End Class
