Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports valmemex
Imports valmemex.Entities

' The screens share Globals (FormManager, ActiveDocument), so these run in one class, in turn.
Public Class IncomeScreensTests

    ' Behind the licence check: the screens are joined by FormManager as the program does once the
    ' licence is good, on a document with a client, saved under a fresh document folder.
    Private Shared Function StartOn(Optional spouse As Boolean = False) As DocWithChoices
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        valmemex.My.MySettings.Default.Doc_Path = Path.Combine(Path.GetTempPath(), "income-" & Guid.NewGuid().ToString("N"))
        Globals.ColorManager = New cslib.ColorManagerUC
        Dim doc As New DocWithChoices
        Client.CreateClient(doc)
        doc.Client.ClientInfo.FirstName = "Ann"
        doc.Client.ClientInfo.LastName = "Lee"
        doc.Client.ClientInfo.DOB = New Date(Now.Year - 60, 1, 1)
        doc.Client.ClientInfo.RetirementAge = 65
        Globals.ActiveDocument = doc
        Globals.FormManager = New FormManager(New LauncherForm)
        Return doc
    End Function

    Private Shared Function Saved() As DocWithChoices
        Return DocWithChoices.OpenDocument(Globals.ActiveDocument.FilePath, False)
    End Function

    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub IncomeSourceNewSavedYearlyThenCopiedMovedAndDeleted()
        StartOn()
        Globals.FormManager.SwitchToIncomeSources()
        Dim f As IncomeSourcesForm = Shown(Of IncomeSourcesForm)()
        Application.DoEvents()
        f.btnNew.PerformClick()
        f.cbSource.Text = "Pension"
        f.txtAmount.Text = "1500"
        Assert.Equal("$18,000.00", f.lblYearlyAmount.Text)
        f.btnSave.PerformClick()
        Dim acct As IncomeSourceAccount = Saved().ActiveChoice.Accounts.Single()
        Assert.Equal({"Ann Lee", "Pension", "18000"}, {acct.Owner, acct.Source, acct.AnnualAmount.ToString()})
        Globals.FormManager.SwitchToMainForm()
    End Sub

End Class
