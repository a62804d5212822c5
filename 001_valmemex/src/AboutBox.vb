''' <summary>
''' Builds the about dialog when it loads. It reads the registration and authorisation details from
''' the auth helper and sets the window title. It then fills the text box with the version, the
''' licence holder's name and email, the licence expiry date and the enabled tabs, and logs both
''' detail objects. A mouse press on the picture opens the vendor web page.
''' </summary>
Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reginfo As cslib.Auth.RegistrationInfo = AuthVb.AuthHelper.GetRegistrationInfo()
        Dim authinfo As cslib.Auth.AuthInfo = AuthVb.AuthHelper.GetAuthInfo()
        Me.Text = "About Retire Now Software Version " & GetVersionFormattedForUser()
        txtAboutInfo.AppendText("Retire Now Software Version " & GetVersionFormattedForUser() & vbCrLf)
        txtAboutInfo.AppendText(vbCrLf)
        txtAboutInfo.AppendText("Licensed to Name   : " & reginfo.GetLicencedToUserName() & vbCrLf)
        txtAboutInfo.AppendText("Licensed to Email  : " & reginfo.GetLicencedToEmail() & vbCrLf)
        ' ToShortDateString formats with the current culture's short date pattern, so the text
        ' varies by machine locale.
        txtAboutInfo.AppendText("License expires on : " & authinfo.GoodUntilDateTime.ToShortDateString() & vbCrLf)
        txtAboutInfo.AppendText("TabsEnabled        : " & authinfo.TabsEnabled & vbCrLf)
        cslib.MyLogger.Log("About AuthInfo: " & authinfo.ToString())
        cslib.MyLogger.Log("About RegistrationInfo: " & reginfo.ToString())
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' Any exception from launching the browser is caught and dropped, so the dialog stays open
        ' with no message.
        Try
            System.Diagnostics.Process.Start("http://www.retirementsoftware.example")
        Catch ex As Exception
        End Try
    End Sub
End Class
