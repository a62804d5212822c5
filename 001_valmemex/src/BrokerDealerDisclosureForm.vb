''' <summary>
''' A Windows form that gathers a user's contact and licensing details and requires explicit EULA
''' acceptance before registering them. On load it unticks the agreement box, pre-fills the fields
''' from any saved registration and shows the EULA file. Accept validates the input, then builds a
''' RegistrationInfo, saves it, registers it and starts background licence verification. On closing,
''' the application exits when a saved registration exists but its EULA flag is false. Resize
''' handlers persist the maximized state, and the first activation grows the window by one pixel to
''' force a layout pass.
''' </summary>
Public Class BrokerDealerDisclosureForm
    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAccept.Click
        If Me.ckAgree.Checked Then
            If IsFormDataValid() Then
                ' Only reached when the box is ticked and validation passed, so EULA_Accepted is
                ' always set True here.
                Dim riginfo As New cslib.Auth.RegistrationInfo()

                riginfo.EULA_Accepted = True
                riginfo.Email = txtEmail.Text.Trim()
                riginfo.FirstName = txtFirstName.Text.Trim()
                riginfo.LastName = txtLastName.Text.Trim()
                riginfo.BrokerDealer = txtBrokerDealerName.Text.Trim()
                riginfo.RIA_Name = txtRIAName.Text.Trim()
                riginfo.AgentState = txtAgentState.Text.Trim()
                riginfo.UniqComputerId = AuthVb.AuthHelper.LookupUniqComputerId()

                ' Saving comes before registering, so a later GetRegistrationInfo in FormClosing
                ' sees EULA_Accepted as True and does not exit the application.
                AuthVb.AuthHelper.SaveRegistrationInfo(riginfo)
                AuthVb.AuthHelper.RegisterUser(riginfo)
                ' This is to refresh all open forms with updated licence info
                Globals.FormManager.StartVerifyingLicenceInBackground()
            End If
        Else
            MessageBox.Show("You must Accept the EULA to continue", "You must Accept the EULA to continue")
        End If


    End Sub

    ''' <summary>
    ''' Collects every problem into one message and shows a single dialog, returning True only when
    ''' no problem was found.
    ''' </summary>
    Private Function IsFormDataValid()
        Dim msg As String = ""
        If GUIUtil.IsValidEmailAddress(txtEmail.Text) = False Then
            msg = msg & "Please enter a valid email address of the format user@domain" & vbCrLf
        End If
        ' The two names are joined, so filling either first or last name alone passes.
        If (txtFirstName.Text.Trim() & txtLastName.Text.Trim()).Length = 0 Then
            msg = msg & "Missing Username (First Name and Last Name)" & vbCrLf
        End If
        ' The Or yields a Boolean, and False equals 0, so this is true only when both broker and
        ' RIA names are blank. For example, blank broker, blank RIA and blank state gives an
        ' error, while blank broker and blank RIA with state "TX" does not.
        If ((txtBrokerDealerName.Text.Trim().Length > 0) Or (txtRIAName.Text.Trim().Length > 0)) = 0 And txtAgentState.Text.Trim().Length = 0 Then
            ' Adds a blank line to separate this multi-line message from earlier errors.
            If msg <> "" Then msg = msg & vbCrLf
            msg = msg & "Missing information.  One (or more) of the following must be entered:" & vbCrLf &
                  "    (1) Broker Dealer Name (Mandatory if licensed)," & vbCrLf & "    (2) RIA/IAR Name (Mandatory if licensed), or" & vbCrLf &
                  "    (3) Resident Agent State"
        End If

        If (msg.Length > 0) Then
            msg = "The following problems need to be fixed before you can continue:" & vbCrLf & msg
            MessageBox.Show(msg, "ERROR: Missing or invalid data", MessageBoxButtons.OK)
        End If


        Return msg.Length = 0
    End Function

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        ' Ends the process at once with exit code 0, without going through FormClosing.
        System.Environment.Exit(0)
    End Sub
    Private Sub BrokerDealerDisclosureForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Unticked on every load, so a returning user must agree again even though their details
        ' are pre-filled.
        Me.ckAgree.Checked = False
        Me.ckAgree.Select()
        ApplyColors(Me)
        Dim x As cslib.Auth.RegistrationInfo = AuthVb.AuthHelper.GetRegistrationInfo()
        If (Not x Is Nothing) Then
            Me.txtEmail.Text = x.Email
            Me.txtFirstName.Text = x.FirstName
            Me.txtLastName.Text = x.LastName
            Me.txtBrokerDealerName.Text = x.BrokerDealer
            Me.txtRIAName.Text = x.RIA_Name
            Me.txtAgentState.Text = x.AgentState
        End If
        LoadEula()
    End Sub

    Private Sub ckAgree_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAgree.CheckedChanged

    End Sub
    Private Sub NetResize1_AfterFormResize() Handles NetResize1.AfterFormResize
        ' Settings are written only when the maximized flag actually changes, which avoids a save
        ' on every resize.
        If RemeberResizeValues Then
            DefaultScreenSize = Me.Size
            If (Me.WindowState = Windows.Forms.FormWindowState.Maximized) And
                (Not My.Settings.IsMaximized) Then
                My.Settings.IsMaximized = True
                My.Settings.Save()
            ElseIf (Not Me.WindowState = Windows.Forms.FormWindowState.Maximized) And
                (My.Settings.IsMaximized) Then
                My.Settings.IsMaximized = False
                My.Settings.Save()
            End If
        End If
    End Sub

    Private Sub BrokerDealerDisclosureForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim x As cslib.Auth.RegistrationInfo = AuthVb.AuthHelper.GetRegistrationInfo()

        ' In this case, they want out.
        If (Not x Is Nothing) AndAlso
            (Not x.EULA_Accepted) Then
            ' When no registration is saved, x is Nothing and the form just closes without ending
            ' the application.
            Application.Exit()
        End If
    End Sub

    Dim _hackToResizeEulaRun As Boolean
    Private Sub LoadEula()
        Try
            Me.txtEula.LoadFile(GetEulaFilePath())
        Catch ex As Exception
            ' Shows the path it tried in the EULA box instead of raising an error.
            Me.txtEula.Text = "Unable to find EULA ... looking here " & GetEulaFilePath()
        End Try
    End Sub
    Private Sub NetResize1_BeforeControlResize(oControl As System.Windows.Forms.Control, ByRef bCtrlResize As Boolean, ByRef bFontResize As Boolean) Handles NetResize1.BeforeControlResize
        ' Both flags are set True for every control, so each control's size and font are scaled.
        bCtrlResize = True
        bFontResize = True
    End Sub
    ' Hack to get eula box to fill the screen
    Private Sub BrokerDealerDisclosureForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Not Me._hackToResizeEulaRun Then
            _hackToResizeEulaRun = True
            Me.Size = New Size(Me.Size.Width + 1, Me.Size.Height + 1)
        End If
    End Sub
End Class
