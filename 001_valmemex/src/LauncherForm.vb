Imports valmemex.cslib.Auth

''' <summary>
''' Startup-only form: Load runs the setup and picks the next screen, then the first activation
''' closes this form.
''' </summary>
Public Class LauncherForm

    Private Sub LauncherForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load


        ' Set window state.
        Me.WindowState = FormWindowState.Minimized 'necessary because could not set (in designer??) to FormWindowState with Windows.Forms Namespace.

        ' Perform initializations.
        Dim reginfo As RegistrationInfo = AuthVb.AuthHelper.GetRegistrationInfo
        Softgroup.NetResize.License.LicenseName = "<NETRESIZE-LICENSE-NAME>"
        Softgroup.NetResize.License.LicenseUser = "licensee@licensing.example"
        Softgroup.NetResize.License.LicenseKey = "<NETRESIZE-LICENSE-KEY>"
        ColorManager = New cslib.ColorManagerUC      'Re-establish new "ColorManager", required for Pdf generation.

        ' Fix up 'D' folder case where Results were missing.
        Globals.FormManager = New FormManager(Me)
        ' Migration runs only while the migrated results folder is missing, so it is skipped on
        ' later starts once the folder exists.
        If Not IO.Directory.Exists(MigratedResultsDir) Then OptionsForm.DoMigrationToV3(Nothing, SqliteDbFilename)

        ' Switch to appropriate form.
        If reginfo Is Nothing OrElse Not reginfo.EULA_Accepted Then
            Globals.FormManager.SwitchToBrokerDealerDisclosureForm()
        Else
            Dim Authinfo As cslib.Auth.AuthInfo = AuthVb.AuthHelper.GetAuthInfo
            ' When either flag is set, no screen is opened here; the background licence check
            ' takes over.
            If Authinfo.IsAuthServerCallbackRequired Or Authinfo.IsLicenseExpired Then

                ' If license may have been renewed (via online auth-check),
                ' start verifying licence in background to minimize delay when user interacts.
                Globals.FormManager.StartVerifyingLicenceInBackground()

            Else
                Globals.FormManager.SwitchToMainForm()
            End If
        End If

    End Sub

    Private Sub LauncherForm_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        ' Blocks the UI thread for one second before the launcher closes.
        System.Threading.Thread.Sleep(1000)
        Me.Close()

    End Sub
End Class
