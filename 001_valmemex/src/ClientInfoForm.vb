' Edits one client's and spouse's details (names, dates of birth, retirement age and date,
' comments, financial concerns and a checklist of statements) for the active document. Assigning
' Client points Globals.ActiveDocument at the client's document, resets the form to Initial and
' raises DisplayFormData. StateEventHandler then loads the fields and sets the buttons and tab
' access from the errors the load left behind. Each user edit goes through a dispatcher into
' MyValidateForm, which updates ErrorProvider markers and keeps retirement age and date in step,
' and then into StateEventHandler as TxtChangedEvent. Save copies the controls back to the Client
' and calls Client.Save; Cancel reloads the fields from the Client.
Imports System.ComponentModel

Public Class ClientInfoForm
    Inherits DocumentEditBaseForm

    ''' <summary>
    ''' Initial and DisplayingForm accept display, edit and close events; EditingForm and
    ''' DisplayingForm_InvalidData also accept Save and Cancel. Any other pairing falls to the Case
    ''' Else branches.
    ''' </summary>
    Enum MyStateEnum
        Initial
        DisplayingForm
        DisplayingForm_InvalidData
        EditingForm
    End Enum

    ''' <summary>
    ''' Events fed to StateEventHandler. Checkbox changes are also reported as TxtChangedEvent, so
    ''' every user edit takes the same path.
    ''' </summary>
    Enum MyEventEnum
        ChangingDocuments
        DisplayFormData
        BtnSaveClicked
        BtnCancelClicked
        BtnCloseClicked
        TxtChangedEvent
    End Enum

    ''' <summary>
    ''' InitializeComponent must run before Client is assigned, because the Client setter loads data
    ''' into the controls and resets TabControl1.
    ''' </summary>
    Public Sub New(ByVal TheClient As Entities.Client)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.lblClientAge.Text = ""
        Me.lblSpouseAge.Text = ""

        Me.Client = TheClient

    End Sub

    Private _client As Entities.Client

    ''' <summary>
    ''' The setter does more than store the value. It also repoints the global active document,
    ''' forces the Initial state and reloads every field, so assigning the same client again
    ''' discards unsaved edits.
    ''' </summary>
    Public Property Client() As Entities.Client
        Get
            Return _client
        End Get
        Set(ByVal value As Entities.Client)
            ' Assigning Nothing fails on the next line, because DocWithChoices is read from the
            ' new value.
            _client = value

            'Update the globals object with the active doc.
            Globals.ActiveDocument = _client.DocWithChoices

            'Set the form in intial state
            SetState(MyStateEnum.Initial, MyEventEnum.ChangingDocuments)

            'Form is in "base class" until I fill in the fields.
            _bFormHasValidData = True

            'When selecting a new client the tab is set back to the first tab
            If TabControl1.SelectedIndex <> 0 Then
                ' Going back to the first tab on each new client keeps the user on this page while
                ' StateEventHandler may still be blocking the other tabs.
                TabControl1.SelectedIndex = 0
            End If

            'Need to refresh the form so the tab control is reset
            Refresh()

            'Show the client info
            StateEventHandler(MyEventEnum.DisplayFormData, New MyEventData(Nothing, Nothing))

        End Set
    End Property

    'This variable is convienent way to refer to the document this form is presenting/editing.
    Private ReadOnly Property _document As Entities.DocWithChoices
        Get
            ' Reads the global on every access, so it reflects whatever Globals.ActiveDocument
            ' holds at that moment rather than a copy taken when Client was set.
            Return Globals.ActiveDocument
        End Get
    End Property

    ''' <summary>
    ''' Hiding instead of closing keeps this instance and its loaded fields alive for reuse. A real
    ''' close happens only while Globals.ClosingDocumentFlag is set.
    ''' </summary>
    Private Sub ClientInfoForm_FormClosing(ByVal sender As Object, ByVal ev As FormClosingEventArgs) Handles Me.FormClosing
        'Do not actually close the form.   Just hide it.
        If Not Globals.ClosingDocumentFlag Then
            ev.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub ClientInfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The markers stay steady because the required-field errors can persist for long
        ' stretches, for example from load until a date of birth is typed.
        Me.ErrorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink
    End Sub

    ''' <summary>
    ''' Must attach exactly the set that RemoveEventHandlers detaches. An extra AddHandler makes a
    ''' handler run twice per event, and one left attached would fire during LoadFormFields. The
    ''' date-of-birth boxes also get Validating so they are reformatted when focus leaves them. The
    ''' retirement pickers use their own handlers, which recompute the age.
    ''' </summary>
    Private Sub AddEventHandlers()
        'Add text changed event handler
        AddHandler Me.txtFirstName.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtLastName.TextChanged, AddressOf MyTextChangeDispatcher

        AddHandler Me.txtDob.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtDob.Validating, AddressOf MyTextValidatingDispatcher

        AddHandler Me.cbRetirementAge.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.dtpRetirementDate.ValueChanged, AddressOf dtpRetirementDate_ValueChanged

        AddHandler Me.txtSFirstName.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtSLastName.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtSDob.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtSDob.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler Me.cbSRetirementAge.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.dtpSRetirementDate.ValueChanged, AddressOf dtpSRetirementDate_ValueChanged

        AddHandler Me.txtComment.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler Me.txtFinancialConcerns.TextChanged, AddressOf MyTextChangeDispatcher

        AddHandler Me.ckAnnuityStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckBrokerageStatments.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckMutualFundStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckSocialSecurityStatement.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckRetirementAccountStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckLifeInsurancePolicies.CheckedChanged, AddressOf MyCheckChangedDispatcher
        AddHandler Me.ckLastYearsTaxReturn.CheckedChanged, AddressOf MyCheckChangedDispatcher

    End Sub

    ''' <summary>
    ''' Detaching a handler that is not attached does nothing, so the first LoadFormFields, reached
    ''' from the constructor before any AddEventHandlers call, passes through here safely.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        'Remove text changed event handlers
        RemoveHandler Me.txtFirstName.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtLastName.TextChanged, AddressOf MyTextChangeDispatcher

        RemoveHandler Me.txtDob.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtDob.Validating, AddressOf MyTextValidatingDispatcher

        RemoveHandler Me.cbRetirementAge.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.dtpRetirementDate.ValueChanged, AddressOf dtpRetirementDate_ValueChanged

        RemoveHandler Me.txtSFirstName.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtSLastName.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtSDob.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtSDob.Validating, AddressOf MyTextValidatingDispatcher
        RemoveHandler Me.cbSRetirementAge.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.dtpSRetirementDate.ValueChanged, AddressOf dtpSRetirementDate_ValueChanged

        RemoveHandler Me.txtComment.TextChanged, AddressOf MyTextChangeDispatcher
        RemoveHandler Me.txtFinancialConcerns.TextChanged, AddressOf MyTextChangeDispatcher

        RemoveHandler Me.ckAnnuityStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckBrokerageStatments.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckMutualFundStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckSocialSecurityStatement.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckRetirementAccountStatements.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckLifeInsurancePolicies.CheckedChanged, AddressOf MyCheckChangedDispatcher
        RemoveHandler Me.ckLastYearsTaxReturn.CheckedChanged, AddressOf MyCheckChangedDispatcher

    End Sub

    ''' <summary>
    ''' Validation runs first so that the ErrorProvider is current when StateEventHandler calls
    ''' SetSaveCancelEnabled to count errors.
    ''' </summary>
    Private Sub MyTextChangeDispatcher(ByVal sender As Object, ByVal e As EventArgs)
        MyValidateForm(sender, False)
        StateEventHandler(MyEventEnum.TxtChangedEvent, New MyEventData(sender, Nothing))
    End Sub

    ''' <summary>
    ''' Runs only when focus leaves a date-of-birth box and asks for reformatting. It never sets
    ''' e.Cancel, so the user can leave an invalid field. It also raises no state event.
    ''' </summary>
    Private Sub MyTextValidatingDispatcher(ByVal sender As Object, ByVal e As CancelEventArgs)
        MyValidateForm(sender, True)
    End Sub

    ''' <summary>
    ''' No checkbox matches any sender test in MyValidateForm, so this effectively only reports an
    ''' edit.
    ''' </summary>
    Private Sub MyCheckChangedDispatcher(ByVal sender As Object, ByVal e As EventArgs)
        MyValidateForm(sender, False)
        StateEventHandler(MyEventEnum.TxtChangedEvent, New MyEventData(sender, Nothing))
    End Sub
#Region "BUTTON EVENT HANDLERS"
    'Switch to next tab
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Globals.FormManager.SwitchToOptions()
    End Sub

    ''' <summary>
    ''' Each button only wraps its arguments into MyEventData. Whether the click does anything
    ''' depends on the current state in StateEventHandler.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        StateEventHandler(MyEventEnum.BtnCloseClicked, New MyEventData(sender, e))
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        StateEventHandler(MyEventEnum.BtnSaveClicked, New MyEventData(sender, e))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        StateEventHandler(MyEventEnum.BtnCancelClicked, New MyEventData(sender, e))
    End Sub

#End Region

    ''' <summary>
    ''' Starts at Initial, the enum's zero value, before any client is assigned.
    ''' </summary>
    Private _state As MyStateEnum

    ''' <summary>
    ''' Only records the state; the event argument plays no part. Buttons and tab access are set by
    ''' the callers.
    ''' </summary>
    Private Sub SetState(ByVal ToState As MyStateEnum, ByVal MyEvent As MyEventEnum)
        If _state = ToState Then Exit Sub
        _state = ToState
    End Sub


    ''' <summary>
    ''' Copies the Client into the controls with handlers detached, so programmatic assignments
    ''' neither count as edits nor trigger the age and date recalculations. The error markers set
    ''' here decide which branch StateEventHandler takes right after.
    ''' </summary>
    Private Sub LoadFormFields()

        'We dont want to fire any eventts when updating a from field
        RemoveEventHandlers()

        Me.txtFirstName.Text = Client.ClientInfo.FirstName
        Me.txtLastName.Text = Client.ClientInfo.LastName
        ' A blank or all-space last name is marked missing on load, so the form opens in
        ' DisplayingForm_InvalidData.
        If Me.txtLastName.Text.Trim.Length = 0 Then
            Me.ErrorProvider1.SetError(Me.txtLastName, "Last name is a required field.")
        Else
            Me.ErrorProvider1.SetError(Me.txtLastName, Nothing)
        End If
        If Client.ClientInfo.DOB IsNot Nothing Then
            Me.txtDob.Text = GUIUtil.String2FmtDate(Client.ClientInfo.DOB)
            ' The date is reformatted and validated, and any resulting marker is cleared two lines
            ' later, so a stored DOB never leaves an error after loading.
            GUIUtil.ValidateDate(Me.txtDob, Me.ErrorProvider1, True)
            UpdateClientAgeLabel()
            GUIUtil.ClearError(Me.txtDob, Me.ErrorProvider1)
        Else
            Me.txtDob.Text = ""
            ' A missing client DOB is an error that blocks Save. A missing spouse DOB below is
            ' not.
            GUIUtil.SetError(Me.txtDob, Me.ErrorProvider1, "This is a required field, you must set it before you can Save your results")
        End If
        ' Both conditions are always evaluated, because And does not short-circuit. Without a
        ' stored age or DOB, the picker shows today plus ten years and the age box shows 65. These
        ' two are not derived from each other, since the picker handler is detached.
        If Client.ClientInfo.RetirementAge > 0 And Client.ClientInfo.DOB IsNot Nothing Then
            Me.dtpRetirementDate.Value = Client.ClientInfo.RetirementDate
            Me.cbRetirementAge.Text = Client.ClientInfo.RetirementAge
            GUIUtil.ClearError(Me.cbRetirementAge, Me.ErrorProvider1)
        Else
            Me.dtpRetirementDate.Value = Now.Date.AddYears(10)
            Me.cbRetirementAge.Text = "65"
            GUIUtil.ClearError(Me.cbRetirementAge, Me.ErrorProvider1)
        End If

        Me.txtSFirstName.Text = Client.SpouseInfo.FirstName
        Me.txtSLastName.Text = Client.SpouseInfo.LastName
        ' The spouse is optional, so a missing DOB clears the marker instead of setting one.
        If Client.SpouseInfo.DOB IsNot Nothing Then
            Me.txtSDob.Text = GUIUtil.String2FmtDate(Client.SpouseInfo.DOB)
            GUIUtil.ValidateDate(Me.txtSDob, Me.ErrorProvider1, True)
            Me.lblSpouseAge.Text = GUIUtil.CalcAge(Client.SpouseInfo.DOB)
        Else
            Me.txtSDob.Text = ""
            GUIUtil.ClearError(Me.txtSDob, Me.ErrorProvider1)
        End If
        ' A stored age of 0 means not set, matching SaveFormFields, which writes 0 for a blank or
        ' invalid spouse age. Such a spouse shows an empty age box.
        If Client.SpouseInfo.RetirementAge > 0 And Client.SpouseInfo.DOB IsNot Nothing Then
            Me.dtpSRetirementDate.Value = Client.SpouseInfo.RetirementDate
            Me.cbSRetirementAge.Text = Client.SpouseInfo.RetirementAge.ToString
            GUIUtil.ClearError(Me.cbSRetirementAge, Me.ErrorProvider1)
        Else
            Me.dtpSRetirementDate.Value = Now.Date.AddYears(10)
            Me.cbSRetirementAge.Text = ""
            GUIUtil.ClearError(Me.cbSRetirementAge, Me.ErrorProvider1)
        End If

        Me.txtComment.Text = Client.Comment

        Me.txtFinancialConcerns.Text = Client.FinancialConcerns

        ' The document checklist maps one-to-one onto the checkboxes, and SaveFormFields writes
        ' them back in the same pairs.
        Me.ckAnnuityStatements.Checked = Client.ChkLstAnnuityStatements
        Me.ckBrokerageStatments.Checked = Client.ChkLstBrokerageStatements
        Me.ckMutualFundStatements.Checked = Client.ChkLstMutualFundStatements
        Me.ckSocialSecurityStatement.Checked = Client.ChkLstSocialSecurityStatements
        Me.ckRetirementAccountStatements.Checked = Client.ChkLstRetirementAccountStatements
        Me.ckLifeInsurancePolicies.Checked = Client.ChkLstLifeInsurancePolicies
        Me.ckLastYearsTaxReturn.Checked = Client.ChkLstLastYearsTaxReturn
        'Turn the event handlers back on
        AddEventHandlers()

        'Set active control to firstname
        Me.ActiveControl = txtFirstName

        'Set Form Title
        Me.SetFormTitle("RetireNow - " + _document.Client.ClientInfo.FullName)

    End Sub

    ''' <summary>
    ''' Reverses LoadFormFields. Nothing here validates, so the controls must already hold
    ''' acceptable values.
    ''' </summary>
    Private Sub SaveFormFields()

        Me.Client.ClientInfo.FirstName = Me.txtFirstName.Text
        Me.Client.ClientInfo.LastName = Me.txtLastName.Text
        Me.Client.ClientInfo.DOB = GUIUtil.String2Date(Me.txtDob.Text)

        ' CInt throws an InvalidCastException for non-numeric text such as an empty box, so this
        ' line relies on the client age box holding a number when Save is clicked.
        Me.Client.ClientInfo.RetirementAge = CInt(Me.cbRetirementAge.Text)

        Me.Client.SpouseInfo.FirstName = Me.txtSFirstName.Text
        Me.Client.SpouseInfo.LastName = Me.txtSLastName.Text
        Me.Client.SpouseInfo.DOB = GUIUtil.String2Date(Me.txtSDob.Text)

        ' Unlike the client age, a blank or invalid spouse age is stored as 0 instead of being
        ' converted.
        If GUIUtil.isRetirementAgeValid(Me.cbSRetirementAge.Text) Then
            Me.Client.SpouseInfo.RetirementAge = CInt(Me.cbSRetirementAge.Text)
        Else
            Me.Client.SpouseInfo.RetirementAge = 0
        End If

        Me.Client.Comment = Me.txtComment.Text

        Me.Client.FinancialConcerns = Me.txtFinancialConcerns.Text

        Me.Client.ChkLstAnnuityStatements = Me.ckAnnuityStatements.Checked
        Me.Client.ChkLstBrokerageStatements = Me.ckBrokerageStatments.Checked
        Me.Client.ChkLstMutualFundStatements = Me.ckMutualFundStatements.Checked
        Me.Client.ChkLstSocialSecurityStatements = Me.ckSocialSecurityStatement.Checked
        Me.Client.ChkLstRetirementAccountStatements = Me.ckRetirementAccountStatements.Checked
        Me.Client.ChkLstLifeInsurancePolicies = Me.ckLifeInsurancePolicies.Checked
        Me.Client.ChkLstLastYearsTaxReturn = Me.ckLastYearsTaxReturn.Checked
    End Sub

    ''' <summary>
    ''' Checks only the control that raised the event, matched by reference. ReformatFlag is True
    ''' only from the Validating path, so typing never rewrites the text under the cursor.
    ''' </summary>
    Private Sub MyValidateForm(ByVal sender As System.Object, ByVal ReformatFlag As Boolean)

        'Client is Required
        If sender Is txtLastName Then
            'We can not be more strict now because the user will not be able to reformat the
            'text fields until after the initial completion of the text field.
            If Me.txtLastName.Text.Trim.Length > 0 Then
                Me.ErrorProvider1.SetError(sender, Nothing)
            Else
                Me.ErrorProvider1.SetError(sender, "You must set the last name")
            End If
        End If

        ' Typing any spouse name flags a missing spouse DOB or age. This branch only sets those
        ' markers; it does not remove them.
        If sender Is txtSFirstName Or sender Is txtSLastName Then
            If Me.txtSDob.Text.Trim.Length = 0 Then
                Me.ErrorProvider1.SetError(Me.txtSDob, "You must set the DOB for the spouse")
            End If
            If Me.cbSRetirementAge.Text.Trim.Length = 0 Then
                Me.ErrorProvider1.SetError(Me.cbSRetirementAge, "You must set the Retirement Age for the spouse")
            End If
        End If


        If sender Is Me.txtDob Then
            ' When no error is reported, the text is treated as parseable, which DateTime.Parse
            ' below relies on.
            Dim dobHasError As Boolean = GUIUtil.ValidateDate(sender, Me.ErrorProvider1, ReformatFlag)


            If Not dobHasError Then
                ' Uses >=, so a DOB of exactly today counts as a future date. A DOB giving an age
                ' of 17 fails the next check, while 18 passes.
                If DateTime.Parse(Me.txtDob.Text) >= DateTime.Today Then
                    GUIUtil.SetError(sender, Me.ErrorProvider1, "Future dates are not supported.")
                ElseIf GUIUtil.CalcAge(DateTime.Parse(Me.txtDob.Text)) < 18 Then
                    GUIUtil.SetError(sender, Me.ErrorProvider1, "Clients must be 18 or older to be eligable for an Income Plan")
                Else
                    ' The picker handler is detached while the date is recomputed. Otherwise its
                    ' ValueChanged would write a derived age back into cbRetirementAge, whose
                    ' TextChanged would run this method again.
                    RemoveHandler Me.dtpRetirementDate.ValueChanged, AddressOf dtpRetirementDate_ValueChanged
                    If IsNumeric(Me.cbRetirementAge.Text) Then
                        Me.dtpRetirementDate.Value = GUIUtil.CalcRetirementDate(CInt(Me.cbRetirementAge.Text), CDate(txtDob.Text))
                    End If
                    AddHandler Me.dtpRetirementDate.ValueChanged, AddressOf dtpRetirementDate_ValueChanged
                    UpdateClientAgeLabel()
                End If
            End If

        End If

        'Spouse DOB
        If sender Is Me.txtSDob Then
            ' Same flow as the client DOB, but without the minimum-age rule, and the future-date
            ' error is set on the ErrorProvider directly.
            Dim dobHasError As Boolean = GUIUtil.ValidateDate(sender, Me.ErrorProvider1, ReformatFlag)
            If Not dobHasError Then
                If DateTime.Parse(Me.txtSDob.Text) >= DateTime.Today Then
                    Me.ErrorProvider1.SetError(sender, "Future dates are not supported.")
                Else
                    RemoveHandler Me.dtpSRetirementDate.ValueChanged, AddressOf dtpSRetirementDate_ValueChanged
                    If IsNumeric(Me.cbSRetirementAge.Text) Then
                        Me.dtpSRetirementDate.Value = GUIUtil.CalcRetirementDate(CInt(Me.cbSRetirementAge.Text), CDate(txtSDob.Text))
                    End If
                    AddHandler Me.dtpSRetirementDate.ValueChanged, AddressOf dtpSRetirementDate_ValueChanged
                    UpdateSpouseAgeLabel()
                End If
            End If

        End If

        ' Here the picker handler stays attached, so setting the date runs
        ' dtpRetirementDate_ValueChanged, which writes CalcAgeAt of the new date back into the age
        ' box.
        If sender Is Me.cbRetirementAge Then
            Dim ageHasError As Boolean = GUIUtil.ValidateRetirementAge(sender, Me.ErrorProvider1, ReformatFlag)
            If Not ageHasError Then
                'Update the retirementDate
                If GUIUtil.isDateStringValid(txtDob.Text) Then
                    Me.dtpRetirementDate.Value = GUIUtil.CalcRetirementDate(CInt(Me.cbRetirementAge.Text), CDate(txtDob.Text))
                Else
                    'Ignore it since dob needs to be checked first
                End If
            End If
        End If

        'Me.cbSRetirementAge
        If sender Is Me.cbSRetirementAge Then
            Dim ageHasError As Boolean = GUIUtil.ValidateRetirementAge(sender, Me.ErrorProvider1, ReformatFlag)
            If Not ageHasError Then
                'Update the retirementDate
                If GUIUtil.isDateStringValid(txtSDob.Text) Then
                    Me.dtpSRetirementDate.Value = GUIUtil.CalcRetirementDate(CInt(Me.cbSRetirementAge.Text), CDate(txtSDob.Text))
                Else
                    'Ignore it since dob needs to be checked first
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Routes each event by the current state. Initial and DisplayingForm handle display, edit and
    ''' close. EditingForm and DisplayingForm_InvalidData also handle Save and Cancel. Each branch
    ''' sets the state, the three buttons and tab access together.
    ''' </summary>
    Private Sub StateEventHandler(ByVal MyEvent As MyEventEnum, ByVal MyEventData As MyEventData)
        If _state = MyStateEnum.Initial Or _state = MyStateEnum.DisplayingForm Then
            Select Case MyEvent
                Case MyEventEnum.DisplayFormData
                    LoadFormFields()
                    ' Data loaded with errors leaves only Cancel enabled, so the user must fix the
                    ' fields, which moves the form to EditingForm, or cancel.
                    If GUIUtil.AnyErrorsOnForm(Me, Me.ErrorProvider1) = True Then
                        SetState(MyStateEnum.DisplayingForm_InvalidData, MyEvent)
                        Me.btnSave.Enabled = False
                        Me.btnCancel.Enabled = True
                        Me.btnClose.Enabled = False
                        PreventMovingToAnotherTab()
                    Else
                        SetState(MyStateEnum.DisplayingForm, MyEvent)
                        Me.btnSave.Enabled = False
                        Me.btnCancel.Enabled = False
                        Me.btnClose.Enabled = True
                        ' A new document keeps the other tabs blocked even when its data is valid.
                        ' They open after a Save, after a Cancel that leaves no errors, or on
                        ' Close.
                        If _document.IsNew Then
                            PreventMovingToAnotherTab()
                        Else
                            AllowMovingToAnotherTab()
                        End If
                    End If
                ' The first user edit moves the form to EditingForm and blocks the other tabs
                ' until Save, Cancel or Close.
                Case MyEventEnum.TxtChangedEvent
                    SetState(MyStateEnum.EditingForm, MyEvent)
                    SetSaveCancelEnabled()
                    PreventMovingToAnotherTab()
                ' Returning to Initial lets the next Client assignment go through the
                ' DisplayFormData branch again.
                Case MyEventEnum.BtnCloseClicked
                    SetState(MyStateEnum.Initial, MyEvent)
                    AllowMovingToAnotherTab()
                    Globals.FormManager.SwitchToMainForm()
                ' Reached, for example, by Save or Cancel arriving while no edit is pending. The
                ' form falls back to a plain display state without reloading.
                Case Else
                    GUIUtil.ShowError("Unexpected event: state=" & _state.ToString & ", event=" & MyEvent.ToString, Nothing)
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    Me.btnSave.Enabled = False
                    Me.btnCancel.Enabled = False
                    Me.btnClose.Enabled = True
            End Select
        ElseIf _state = MyStateEnum.EditingForm Or _state = MyStateEnum.DisplayingForm_InvalidData Then
            Select Case MyEvent
                ' Cancel discards edits by reloading from the Client, which still holds the last
                ' saved values, because SaveFormFields runs only on Save.
                Case MyEventEnum.BtnCancelClicked
                    LoadFormFields()
                    ' If the reloaded data still has errors, Close is offered instead of Cancel
                    ' and the tabs stay blocked.
                    If GUIUtil.AnyErrorsOnForm(Me, Me.ErrorProvider1) = True Then
                        SetState(MyStateEnum.DisplayingForm_InvalidData, MyEvent)
                        PreventMovingToAnotherTab()
                        Me.btnSave.Enabled = False
                        Me.btnCancel.Enabled = False
                        Me.btnClose.Enabled = True
                    Else
                        SetState(MyStateEnum.DisplayingForm, MyEvent)
                        Me.btnSave.Enabled = False
                        Me.btnCancel.Enabled = False
                        Me.btnClose.Enabled = True
                        AllowMovingToAnotherTab()
                    End If
                Case MyEventEnum.BtnSaveClicked
                    ' Fields are copied before Client.Save so that the saved entity includes the
                    ' edits. If either call throws, the state and buttons below are not updated.
                    SaveFormFields()
                    Client.Save()

                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    Me.btnSave.Enabled = False
                    Me.btnCancel.Enabled = False
                    Me.btnClose.Enabled = True
                    AllowMovingToAnotherTab()
                Case MyEventEnum.TxtChangedEvent
                    SetState(MyStateEnum.EditingForm, MyEvent)
                    SetSaveCancelEnabled()
                    PreventMovingToAnotherTab()
                Case MyEventEnum.BtnCloseClicked
                    SetState(MyStateEnum.Initial, MyEvent)
                    AllowMovingToAnotherTab()
                    Globals.FormManager.SwitchToMainForm()
                ' Reloads the fields before restoring a display state, but sets the valid-data
                ' button layout whatever errors the reload leaves.
                Case Else
                    GUIUtil.ShowError("Unexpected event: state=" & _state.ToString & ", event=" & MyEvent.ToString, Nothing)
                    LoadFormFields()
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    Me.btnSave.Enabled = False
                    Me.btnCancel.Enabled = False
                    Me.btnClose.Enabled = True
                    AllowMovingToAnotherTab()
            End Select
        End If
    End Sub

    Private Sub dtpDateOfBirth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Revalidates the client retirement age with reformatting and then refreshes the buttons.
        GUIUtil.ValidateRetirementAge(cbRetirementAge, Me.ErrorProvider1, True)

        SetSaveCancelEnabled()
    End Sub

    ''' <summary>
    ''' Set by SetSaveCancelEnabled from the error count; also set to True whenever a client is
    ''' assigned.
    ''' </summary>
    Private _bFormHasValidData As Boolean
    ''' <summary>
    ''' Save is enabled only when no control on the form has an error. Cancel is always enabled and
    ''' Close always disabled, because pending edits must be saved or discarded first.
    ''' </summary>
    Private Sub SetSaveCancelEnabled()
        _bFormHasValidData = Not GUIUtil.AnyErrorsOnForm(Me, Me.ErrorProvider1)
        If _bFormHasValidData Then
            Me.btnSave.Enabled = True
            Me.btnCancel.Enabled = True
        Else
            Me.btnSave.Enabled = False
            Me.btnCancel.Enabled = True
        End If
        Me.btnClose.Enabled = False
    End Sub

    Private Sub dtpRetirementDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With a valid DOB, the age box is rewritten from the chosen date. That raises its
        ' TextChanged and so reports an edit. With an invalid DOB, only the buttons change here
        ' and _state keeps its value.
        If GUIUtil.isDateStringValid(Me.txtDob.Text) Then
            'Update the age
            Me.cbRetirementAge.Text = GUIUtil.CalcAgeAt(Me.dtpRetirementDate.Value, Me.txtDob.Text)
        Else
            'Ignore it since dob needs to be checked first
        End If
        SetSaveCancelEnabled()
    End Sub

    Private Sub dtpSDateOfBirth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only refreshes Save and Cancel from the current error markers.
        SetSaveCancelEnabled()
    End Sub


    Private Sub dtpSRetirementDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Spouse version of the picker handler above: the age box follows the chosen date only
        ' when the spouse DOB text is a valid date.
        If GUIUtil.isDateStringValid(Me.txtSDob.Text) Then
            'Update the age
            Me.cbSRetirementAge.Text = GUIUtil.CalcAgeAt(Me.dtpSRetirementDate.Value, Me.txtSDob.Text)
        Else
            'Ignore it since dob needs to be checked first
        End If
        SetSaveCancelEnabled()
    End Sub

    Private Sub UpdateClientAgeLabel()
        ' Works from the box text, so it should be called only after the DOB text has been
        ' validated.
        lblClientAge.Text = GUIUtil.CalcAge(txtDob.Text)
    End Sub

    Private Sub UpdateSpouseAgeLabel()
        ' Also works from the box text. LoadFormFields fills the spouse label from the stored DOB
        ' instead.
        lblSpouseAge.Text = GUIUtil.CalcAge(txtSDob.Text)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reapplies the global color styles to this form's controls.
        Globals.ColorManager.ApplyStyles(Me)
    End Sub

    'end of class
End Class
