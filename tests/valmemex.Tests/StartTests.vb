Imports valmemex.AuthVb
Imports valmemex.cslib.Auth

''' <summary>
''' The start of the program: registration, the licence check against the refusing stand-in,
''' and where the launcher sends a user.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this server is started in the constructor and
    ''' stopped in Dispose around every single test.
    ''' </summary>
    Private ReadOnly _server As New LicenceServer.RefusingLicenceServer(18766)

    ''' <summary>
    ''' Clearing the saved registration and auth strings makes each test begin as a user who has
    ''' never registered.
    ''' </summary>
    Public Sub New()
        _server.Start()
        valmemex.My.Settings.RegistrationInfo = ""
        valmemex.My.Settings.AuthInfo = ""
        Globals.FormManager = New FormManager(New LauncherForm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies OpenForms first, because disposing a form removes it from that collection
        ' while the loop would still be walking it.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        _server.Stop()
    End Sub

    Private Shared Function Registration() As RegistrationInfo
        Return New RegistrationInfo With {.EULA_Accepted = True, .Email = "jane@example.com", .FirstName = "Jane", .LastName = "Doe", .AgentState = "TX"}
    End Function

    ''' <summary>
    ''' Only visible forms count, so a hidden form of type T still in OpenForms is ignored; the
    ''' result is Nothing when none is shown.
    ''' </summary>
    Private Shared Function ShownForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
    End Function

    <Fact>
    Public Sub RegistrationChecksItsFieldsThenSavesAndTheLicenceIsRefused()
        Dim form As New BrokerDealerDisclosureForm
        form.Show()
        form.txtEmail.Text = "jane.example.com"
        form.ckAgree.Checked = True
        ' The three checks must all appear in the one message box, because Single fails unless
        ' exactly one box was opened; the invalid entries also leave the registration unsaved.
        Dim messages = CloseMessageBoxesDuring(Sub() form.btnAccept.PerformClick())
        Assert.Contains("valid email address", messages.Single())
        Assert.Contains("Missing Username", messages.Single())
        Assert.Contains("Resident Agent State", messages.Single())
        Assert.Equal("", valmemex.My.Settings.RegistrationInfo)

        form.txtEmail.Text = "jane@example.com"
        form.txtLastName.Text = "Doe"
        form.txtAgentState.Text = "TX"
        ' The wait for the verifying form sits inside the action because the timer only closes
        ' message boxes while the action runs; a box opened after that would be missed.
        messages = CloseMessageBoxesDuring(Sub()
                                               form.btnAccept.PerformClick()
                                               PumpUntil(Function() ShownForm(Of VerifyingLicenceForm)() IsNot Nothing)
                                           End Sub)
        Assert.Equal("jane@example.com", AuthHelper.GetRegistrationInfo().Email)
        Assert.True(AuthHelper.GetRegistrationInfo().EULA_Accepted)
        Assert.Contains("Licence Validation Failed", messages.Single())
        Dim verifying = ShownForm(Of VerifyingLicenceForm)()
        Assert.True(verifying.ValidationFailed)
        Assert.False(verifying.btnContinue.Enabled)
        Assert.Contains("Unable to find registration information", verifying.txtLicenceInfo.Text)
        ' A refused check leaves the saved auth info marked as expired.
        Assert.True(AuthHelper.GetAuthInfo().IsLicenseExpired())
    End Sub

    <Fact>
    Public Sub LauncherSendsANewUserToRegistration()
        Dim launcher As New LauncherForm
        launcher.Show()
        Assert.NotNull(ShownForm(Of BrokerDealerDisclosureForm)())
    End Sub

    <Fact>
    Public Sub LauncherSendsAUserWhoseLicenceNeedsNoCheckToTheMainForm()
        AuthHelper.SaveRegistrationInfo(Registration())
        ' GoodUntilDateTime 30 days ahead and NextAuthDateTime one day ahead make the licence
        ' current with no check due yet, so the launcher goes straight to the main form.
        AuthHelper.SaveAuthInfo(New AuthInfo("jane@example.com", "") With {.GoodUntilDateTime = Now.AddDays(30), .NextAuthDateTime = Now.AddDays(1)})
        Dim launcher As New LauncherForm
        launcher.Show()
        Assert.True(Globals.FormManager.IsOnMainForm())
        Assert.Null(ShownForm(Of VerifyingLicenceForm)())
    End Sub

    <Fact>
    Public Sub LauncherChecksAnExpiredLicenceAndHoldsTheUserOnTheVerificationScreen()
        ' With registration saved but no auth info, the launcher has to run the licence check,
        ' which this server refuses.
        AuthHelper.SaveRegistrationInfo(Registration())
        Dim launcher As New LauncherForm
        Dim messages = CloseMessageBoxesDuring(Sub()
                                                   launcher.Show()
                                                   PumpUntil(Function() ShownForm(Of VerifyingLicenceForm)() IsNot Nothing)
                                               End Sub)
        Assert.Contains("Licence Validation Failed", messages.Single())
        Assert.False(Globals.FormManager.IsOnMainForm())
        Assert.True(ShownForm(Of VerifyingLicenceForm)().ValidationFailed)
        ' Another screen asked for brings the user back to the verification screen, still shown.
        Globals.FormManager.SwitchToMainForm()
        Assert.False(Globals.FormManager.IsOnMainForm())
        Assert.NotNull(ShownForm(Of VerifyingLicenceForm)())
    End Sub

    <Fact>
    Public Sub ResizingAFormRemembersItsSize()
        Dim main = Globals.FormManager.MainForm
        main.Show()
        ' Size is only written to the settings while this flag is set.
        Globals.RemeberResizeValues = True
        main.Size = New Drawing.Size(900, 700)
        ' PumpUntil returns the condition's last value, so the assertion fails if the size is
        ' still not saved after five seconds.
        Assert.True(PumpUntil(Function() valmemex.My.Settings.LastSize = New Drawing.Size(900, 700), 5))
    End Sub

End Class
