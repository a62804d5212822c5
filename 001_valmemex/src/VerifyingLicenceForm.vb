Imports valmemex.AuthVb

Public Class VerifyingLicenceForm
    Dim _bForceVerify As Boolean
    Dim _bPretendLocalNetworkIsDown As Boolean
    Dim _bPretendPingFailed As Boolean
    Dim _bValidationFailed As Boolean

    Private Sub VerifyingLicenceForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Continue stays disabled until a completed validation enables it.
        btnContinue.Enabled = False
        _bForceVerify = False
        _bPretendLocalNetworkIsDown = False
        _bPretendPingFailed = False

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim bDidCheckAbort As Boolean = False

        '--------------------------------------------------------------
        'Get the authinfo object, ask to see if a callback to the server is needed.
        'If no physical contact with Computer is needed, then we return
        'Else, see if the computers network says it's up, if not return with no contact not done
        'else ping the server to see if it is available
        'if that fails, return ping failed
        'else Make the request through the API, updating my CurAuthInfo, if successful, saving CurAuthInfo
        '--------------------------------------------------------------
        Dim oCurAuthInfo As cslib.Auth.AuthInfo
        oCurAuthInfo = AuthHelper.GetAuthInfo()
        Dim oAuthRequest As New cslib.Auth.AuthRequest(oCurAuthInfo)

        ' ReportProgress hands each message to ProgressChanged on the UI thread, which is the only
        ' place txtStatus may be touched. The percentage 1 is fixed and ignored; only the text is
        ' used.
        BackgroundWorker1.ReportProgress(1, "-------------------------------------------------- " & DateAndTime.Now.ToString)
        BackgroundWorker1.ReportProgress(1, "Auth: Callback Required: " & oCurAuthInfo.IsAuthServerCallbackRequired())
        BackgroundWorker1.ReportProgress(1, "AuthInfo: " & oCurAuthInfo.ToString)
        BackgroundWorker1.ReportProgress(1, "Auth: IsLicenseExpired: " & oCurAuthInfo.IsLicenseExpired)

        Dim authResponse As New cslib.Auth.AuthResponse
        authResponse.AuthResult = cslib.Auth.EAuthResult.eAuthExpired
        ' A click on Verify Licence sets _bForceVerify, which makes the server round trip happen
        ' even when the stored licence needs no callback and has not expired.
        If (_bForceVerify) Or (oCurAuthInfo.IsAuthServerCallbackRequired()) Or (oCurAuthInfo.IsLicenseExpired()) Then
            'Do I have a network to contact the server with ?
            If _bPretendLocalNetworkIsDown Or (My.Computer.Network.IsAvailable = False) Then
                authResponse.AuthResult = cslib.Auth.EAuthResult.eNeverAuthorizedNoNetwork
                BackgroundWorker1.ReportProgress(1, "Computers Network is not up (says the OS)")
            Else
                'Ping the host, if it fails, then we return immediately  
                BackgroundWorker1.ReportProgress(1, "Auth Server: " & AuthHelper.GetConnectionInfoDebugString())
                BackgroundWorker1.ReportProgress(1, "Pinging Auth Server ...  Please wait...")

                Dim bIsHostUp As Boolean = AuthHelper.IsHostUp
                ' The test flag can only turn a successful ping into a failure, never the other
                ' way round.
                If _bPretendPingFailed And bIsHostUp Then
                    bIsHostUp = False
                End If
                BackgroundWorker1.ReportProgress(1, "Pinging Auth Server ...  Please wait... " & bIsHostUp)

                If bIsHostUp = False Then
                    authResponse.AuthResult = cslib.Auth.EAuthResult.eNeverAuthorizedNoServer
                    authResponse.ResponseErrorMessage = "Unable to reach Authorization/Licence Server (Ping failed)"
                    BackgroundWorker1.ReportProgress(1, authResponse.ResponseErrorMessage)

                Else
                    'Do the validation
                    BackgroundWorker1.ReportProgress(1, "Contacting Authorization Server.   Please wait...")
                    ' The whole response object is replaced here, so the error code, message and
                    ' licence fields all come from the server reply.
                    authResponse = AuthHelper.IsUserAuthorizedRequest(oAuthRequest)
                    BackgroundWorker1.ReportProgress(1, "Contacting Authorization Server.   Please wait... Done. ")
                    BackgroundWorker1.ReportProgress(1, "Response is: " & authResponse.ToString())

                End If
            End If
        Else
            'NO contact with the computer server is required
            BackgroundWorker1.ReportProgress(1, "User has valid licence and no callback is required, no server contact was needed")
            authResponse.AuthResult = cslib.Auth.EAuthResult.eAuthValid
        End If

        'Return what happened
        e.Result = authResponse
    End Sub

    Private Sub UpdateCurrentAuthInfoWithResponse(oCurAuthInfo As cslib.Auth.AuthInfo, oAuthResponse As cslib.Auth.AuthResponse)
        oCurAuthInfo.GoodUntilDateTime = oAuthResponse.GoodUntilDateTime
        oCurAuthInfo.LicenceType = oAuthResponse.LicenceType
        oCurAuthInfo.NextAuthIntervalInSec = oAuthResponse.NextAuthIntervalInSec

        ' The next check is counted from now, not from the previous due date. For example, an
        ' interval of 86400 seconds puts it 24 hours after this response.
        oCurAuthInfo.NextAuthDateTime = DateAndTime.Now.AddSeconds(oAuthResponse.NextAuthIntervalInSec)
        ' A stored response counts as a successful contact, so the grace-period failure count
        ' starts over.
        oCurAuthInfo.NumFailedAttemptsSinceLastAuth = 0
        oCurAuthInfo.TabsEnabled = oAuthResponse.TabsEnabled
        cslib.MyLogger.Log("VerifyingLicenseForm.UpdateCurrentAuthInfoWithResponse: " & oCurAuthInfo.ToString)
    End Sub

    Private Sub btnValidate_Click(sender As Object, e As EventArgs) Handles btnValidate.Click
        'Force a call to the Authorization server to reverify license
        _bForceVerify = True
        StartValidation()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        'Exit the program
        Application.Exit()
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        Globals.FormManager.SwitchToMainForm()
    End Sub

    Private Sub VerifyingLicenceForm_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Me.MouseDoubleClick
        'make the debugging window show up later
        If e.Button = MouseButtons.Middle Then
            txtStatus.Visible = Not txtStatus.Visible
            lblDebugging.Visible = txtStatus.Visible
        End If
    End Sub

    Private Sub btnChangeEmail_Click(sender As Object, e As EventArgs) Handles btnChangeEmail.Click
        'Go to form BrokerDealerDisclosureForm
        _bValidationFailed = False
        Globals.FormManager.SwitchToBrokerDealerDisclosureForm()
    End Sub

    Public Property ValidationFailed() As Boolean
        Get
            Return _bValidationFailed
        End Get
        Set(value As Boolean)
            _bValidationFailed = value
        End Set
    End Property

    Public Sub StartValidation()

        ' RunWorkerAsync throws if the worker is still running, so a second request is only
        ' logged.
        If Not BackgroundWorker1.IsBusy Then
            cslib.MyLogger.Log("VerifyingLicenceForm.StartValidation: Starting Validation")
            ' Re-enabled at the end of RunWorkerCompleted, whatever the result.
            btnValidate.Enabled = False
            _bValidationFailed = False

            txtLicenceInfo.Text = AuthHelper.GetAuthInfo().AuthInfoForEndUser
            txtLicenceInfo.AppendText(vbCrLf & "... Verifying Licence ...." & vbCrLf)
            BackgroundWorker1.RunWorkerAsync()

        Else
            cslib.MyLogger.Log("VerifyingLicenceForm.StartValidation: Called but validation is already in progress")
        End If

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted


        ' If DoWork threw, reading e.Result rethrows that error here.
        Dim oAuthResponse As cslib.Auth.AuthResponse = e.Result

        Dim oCurAuthInfo As cslib.Auth.AuthInfo = AuthHelper.GetAuthInfo()
        ' Clears the forced check, so later automatic runs follow the callback and expiry rules
        ' again.
        _bForceVerify = False

        If oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eAuthValid Then
            'Good, we had a valid license or contacted the server and got a good authLicense.
            txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
            txtLicenceInfo.AppendText(vbCrLf & "Your license has been verified")
            btnContinue.Enabled = True
        ElseIf oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eAuthExpired Then
            'our authorization has expired
            txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
            txtLicenceInfo.AppendText(vbCrLf & "Your license has expired")
            btnContinue.Enabled = False
        ElseIf oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eUserNotFound Then
            'We may have gotten an invalid user id. 
            'Could be a key violation, we do not support this or invalid email address
            txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
            txtLicenceInfo.AppendText(vbCrLf & "Unable to find registration information.  Please register at " & My.Settings.MikesRegistrationUrl)
            btnContinue.Enabled = False
        ElseIf oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eUnknownError Then
            'We had an unexpected XmlRpc error, tell the user what happened.
            txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
            txtLicenceInfo.AppendText(vbCrLf & "XmlRpc Error Code=" & oAuthResponse.ResponseErrorCode & ", message=" & oAuthResponse.ResponseErrorMessage)
            btnContinue.Enabled = False

        Else

            ' Any other result, such as no network or no server, lands here. A trial licence is
            ' judged only by its local expiry. Other licence types get a limited number of failed
            ' attempts.
            If oCurAuthInfo.LicenceType = cslib.Auth.ELicenceType.eLicenceTypeTrial Then
                If oCurAuthInfo.IsLicenseExpired Then
                    txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
                    txtLicenceInfo.AppendText(vbCrLf & "Your licence has expired. Please re-register at " & My.Settings.MikesRegistrationUrl)
                    btnContinue.Enabled = False
                Else
                    txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
                    txtLicenceInfo.AppendText(vbCrLf & "-- Your license is valid --")
                    btnContinue.Enabled = True
                End If
            Else
                'We did not get an licence, we need to determine how long to let the grace
                'period go on

                oCurAuthInfo.NumFailedAttemptsSinceLastAuth += 1
                txtStatus.AppendText("NumFailedAttemptsSinceLastAuth=" & oCurAuthInfo.NumFailedAttemptsSinceLastAuth & vbCrLf)
                cslib.MyLogger.Log("NumFailedAttemptsSinceLastAuth: " & oCurAuthInfo.NumFailedAttemptsSinceLastAuth)

                ' The count is raised before this test. With a limit of 3, attempts 1 to 3 may
                ' continue and the fourth is blocked.
                If oCurAuthInfo.NumFailedAttemptsSinceLastAuth > My.Settings.MaxFailedAttemptsSinceLastAuth Then
                    txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
                    txtLicenceInfo.AppendText(vbCrLf & "Unable to verify your trial licence is still valid.")
                    If oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eNeverAuthorizedNoNetwork Then
                        txtLicenceInfo.AppendText(vbCrLf & "Please connect to the internet and click the Verify Licence button")
                    End If
                    btnContinue.Enabled = False
                Else
                    txtLicenceInfo.Text = oCurAuthInfo.AuthInfoForEndUser
                    txtLicenceInfo.AppendText(vbCrLf & "Unable to verify your licence, but continuing grace for a period")
                    btnContinue.Enabled = True
                End If
            End If
        End If

        ' Every branch above sets btnContinue.Enabled, and that value decides the outcome here.
        If btnContinue.Enabled = True Then
            'We haev a good licence, let the user continue
            txtLicenceInfo.AppendText(vbCrLf & "Press the Continue button to return to the RetireNow Application")
        Else
            _bValidationFailed = True
            ' A hidden form means the check ran while another form was showing, so the user is
            ' told and brought to this form.
            If Me.Visible = False Then
                'make it show up over the main form if necesary
                MessageBox.Show("Licence Validation Failed. Changing to Validate Licence Form.", "Licence Validation Failed", MessageBoxButtons.OK)
                Globals.FormManager.SwitchToVerifyingLicenceForm()
            End If
        End If

        'Only if we contacted the Authorization Server and we got a good requestLicneg result do we update and save
        'the CurAuthInfo
        If oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eAuthValid Or oAuthResponse.AuthResult = cslib.Auth.EAuthResult.eAuthExpired Then
            UpdateCurrentAuthInfoWithResponse(oCurAuthInfo, oAuthResponse)
            AuthHelper.SaveAuthInfo(oCurAuthInfo)
        End If

        btnValidate.Enabled = True
        cslib.MyLogger.Log("Auth Completed: " & txtLicenceInfo.Text)
        cslib.MyLogger.Log(vbCrLf & "----------------------------------------------------------")

    End Sub


    ''' <summary>
    ''' Every message sent by DoWork is a string, so UserState is never Nothing here.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        cslib.MyLogger.Log("Auth Progress: " & e.UserState.ToString)

        Dim s As String = e.UserState.ToString
        txtStatus.AppendText(s & vbCrLf)
    End Sub

    Private Sub VerifyingLicenceForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub


End Class
