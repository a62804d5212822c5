Imports valmemex.Entities

Public Class IncomeFromAssetUC

    ' States of the GUI
    Public Enum MyStateEnum
        Initial
        DisplayingForm
        EditingForm
    End Enum
    Private bNeedToReload As Boolean          ' whether to reload data from ActiveDocument
    Private _state As MyStateEnum
    Private _prevState As MyStateEnum

    Private _bFormHasValidData As Boolean      'true if form is valid
    Private _IFAAccount As IFAAccount
    ''' <summary>
    ''' While True, MyTextChangeDispatcher ignores TextChanged, so programmatic fills do not mark
    ''' the form dirty.
    ''' </summary>
    Private _bLoadingFormData As Boolean        'True if in display form
    Private _UserControlEditCBHandler As IUserControlEditCB      ' Interface handles changes in this control 
    Private _nAccountCounter As String

    Public ReadOnly Property IFAAccount() As IFAAccount
        Get
            Return _IFAAccount
        End Get
    End Property
#Region " Initialization "
    ''' <summary>
    ''' Constructor, initialize combo boxes and form fields and add handlers
    ''' </summary>
    ''' <remarks>
    ''' Text change handlers not called until after initialization has completed,
    ''' so denoting an actual change initiated by the user.
    ''' Validating handlers are always called, so you have to be cautious that
    ''' the form data is not changed before the end of 
    ''' </remarks>
    Public Sub New()
        InitializeComponent()        ' required for designer
        ' The designer's survivor list is replaced here with 50% to 100%, without the "Or type"
        ' entry.
        cbSurvivorshipPct.Items.Clear()
        cbSurvivorshipPct.Items.Add("50%")
        cbSurvivorshipPct.Items.Add("75%")
        cbSurvivorshipPct.Items.Add("80%")
        cbSurvivorshipPct.Items.Add("85%")
        cbSurvivorshipPct.Items.Add("90%")
        cbSurvivorshipPct.Items.Add("95%")
        cbSurvivorshipPct.Items.Add("100%")

        ' set dispatchers
        AddHandler cbOwner.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbOwner.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbSource.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbSource.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler txtDeposit.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler txtDeposit.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbBonus.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbBonus.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbBonusPct.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbBonusPct.Validating, AddressOf MyTextValidatingDispatcher
        ' The designer leaves ErrorProvider as Nothing and ErrorColor as Empty. Only TextChanged
        ' is hooked for this box; it has no Validating dispatcher.
        YearsDeferredCbo1.ErrorProvider = Me.ErrorProvider1
        YearsDeferredCbo1.ErrorColor = ERROR_BG_COLOR
        AddHandler YearsDeferredCbo1.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbRollUpHow.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbRollUpHow.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbRollUpPct.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbRollUpPct.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbPayoutPct.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbPayoutPct.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbSurvivorshipHow.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbSurvivorshipHow.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbSurvivorshipPct.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbSurvivorshipPct.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbCOLA.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbCOLA.Validating, AddressOf MyTextValidatingDispatcher
        AddHandler cbCOLAPct.TextChanged, AddressOf MyTextChangeDispatcher
        AddHandler cbCOLAPct.Validating, AddressOf MyTextValidatingDispatcher

        'form fields initialized
        ' NeverBlink alone stops the blinking; a BlinkRate of 0 makes Mono throw on every SetError.
        ErrorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink
    End Sub 'New
#End Region

#Region " Public Event "

    ''' <summary>
    ''' entry point for other components to dispatch events 
    ''' </summary>
    Public Sub DisplayAccount(UseIFAAccount As IFAAccount, AccountCounter As Integer, isEditing As Boolean)
        ' Clearing and refilling the owner list fires TextChanged. The flag keeps that from
        ' counting as a user edit.
        _bLoadingFormData = True

        _IFAAccount = UseIFAAccount
        _nAccountCounter = AccountCounter

        cbOwner.Items.Clear()
        ' The client is always item 0. The spouse is added only when a name exists, and an empty
        ' Owner selects the client.
        cbOwner.Items.Add(_document.Client.ClientInfo.FullName)
        If _document.Client.SpouseInfo.FullName <> "" Then
            cbOwner.Items.Add(_document.Client.SpouseInfo.FullName)
        End If
        If UseIFAAccount.Owner = "" Then
            cbOwner.SelectedIndex = 0
        Else
            cbOwner.Text = UseIFAAccount.Owner
        End If

        cbSource.Items.Clear()
        cbSource.Items.Add("Solution #1")
        cbSource.Items.Add("Solution #2")
        cbSource.Items.Add("Solution #3")

        _bLoadingFormData = False

        ' assure our state var is set correctly..
        _state = MyStateEnum.Initial
        StateEventHandler(GuiEventEnum.DisplayFormData, New MyEventData)

        ' The extra dirty event moves the control into EditingForm and notifies the list, because
        ' the previous state was DisplayingForm.
        If isEditing Then
            StateEventHandler(GuiEventEnum.FormDirtyEvent, New MyEventData)
        End If

    End Sub 'DisplayAccount

    ''' <summary>
    ''' The counter only affects the default title the next time fields load with no Source.
    ''' </summary>
    Public Sub setAssetNumber(AssetNum As Integer)
        _nAccountCounter = AssetNum
    End Sub
#End Region

#Region " Event Handler dispatchers "

    ''' <summary>
    ''' Handles various events and dispatches to generic event handler
    ''' </summary>
    ''' <param name="sender">UserControl that fired event</param>
    ''' <param name="e">Arguments (unused)</param>
    Private Sub MyTextChangeDispatcher(sender As Object, e As System.EventArgs)
        ' ignore during initialization
        If _bLoadingFormData Then Exit Sub

        StateEventHandler(GuiEventEnum.FormDirtyEvent, New MyEventData(sender, Nothing))
    End Sub 'MyTextChangeDispatcher

    ''' <summary>
    ''' Called each time a control loses focus
    ''' if the user-entered data is invalid, the focus goes back to the control
    ''' but if the user clicks directly from a text box to a button
    ''' the validation does not block the button event and 
    ''' the button click event is processed before the focus goes back
    ''' to the text box    
    ''' </summary>
    ''' <param name="sender">UserControl that fired event</param>
    ''' <param name="e">Arguments containing cancel</param>
    ''' <remarks>We cannot disable other buttons in each validation,
    ''' as a control with CancelCausesValidation will not have it's validation event fired
    ''' also, valid data may have not changed</remarks>
    Private Sub MyTextValidatingDispatcher(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' ReformatFlag True rewrites the field in standard format on leaving it. e.Cancel is never
        ' set, so focus can leave an invalid field and Save stays disabled instead.
        ValidateFieldHandler(sender, True)

        ' cannot save if not valid
        If _bFormHasValidData Then
            btnSave.Enabled = True
            btnCancel.Enabled = True
        Else
            btnSave.Enabled = False  'can save if the the state is editing the form
            ' Cancel stays enabled while data is invalid, so the edits can still be abandoned.
            btnCancel.Enabled = True  'if valid data, the editor can move to another incomeaccount without saving changes
        End If

    End Sub ' MyTextValidatingDispatcher
#End Region

#Region " Validation "

    ''' <summary>
    ''' Validates state of specific field on form for content and compliance with rules
    ''' </summary>
    ''' <param name="sender">Control being validated</param>
    ''' <param name="ReformatFlag">Flag to indicate reformatting desired</param>
    ''' <returns>True if text is valid, and reformats text into standard format</returns>
    Private Function ValidateFieldHandler(sender As Object, ReformatFlag As Boolean) As Boolean
        Dim bError As Boolean = False

        ' Deposit is checked only from Validating (ReformatFlag True). Loads and keystrokes leave
        ' its error state unchanged.
        If (sender Is txtDeposit) And ReformatFlag Then
            bError = ValidateCurrency(txtDeposit, ErrorProvider1, ReformatFlag)
        End If

        ' With Bonus Yes the percentage box is enabled and range-checked from 0 to MaxBonusPct100.
        ' With No it is disabled and any error on it is cleared.
        If (sender Is cbBonus) Then
            bError = ValidateYesNo(cbBonus, ErrorProvider1, True)
            If Not bError Then
                If YesNo2Db(cbBonus.Text) Then
                    cbBonusPct.Enabled = True
                    bError = ValidatePct2(cbBonusPct, ErrorProvider1, ReformatFlag, 0, MaxBonusPct100)
                Else
                    cbBonusPct.Enabled = False
                    ErrorProvider1.SetError(cbBonusPct, Nothing)
                End If
            End If
        End If

        If sender Is cbCOLA Then
            bError = ValidateYesNo(cbCOLA, ErrorProvider1, True)
            If Not bError Then
                If YesNo2Db(cbCOLA.Text) Then
                    cbCOLAPct.Enabled = True
                    bError = ValidatePct2(cbCOLAPct, ErrorProvider1, ReformatFlag, 0, MaxCOLAPct100)
                Else
                    cbCOLAPct.Enabled = False
                    ClearError(cbCOLAPct, ErrorProvider1)
                End If
            End If
        End If

        If (sender Is cbBonusPct) Then
            bError = GUIUtil.ValidatePct2(cbBonusPct, ErrorProvider1, ReformatFlag, 0, MaxBonusPct100)
        End If
        If (sender Is cbPayoutPct) Then
            bError = GUIUtil.ValidatePct2(cbPayoutPct, ErrorProvider1, ReformatFlag, 0, MaxPayoutPct100)
        End If
        If (sender Is cbCOLAPct) Then
            bError = GUIUtil.ValidatePct2(cbCOLAPct, ErrorProvider1, ReformatFlag, 0, MaxCOLAPct100)
        End If


        ' Only Joint enables the survivor percentage. Individual disables it and clears its error,
        ' and Save then stores 0.
        If (sender Is cbSurvivorshipHow) Then
            bError = ValidateComboBox(cbSurvivorshipHow, ErrorProvider1, ReformatFlag)
            If Not bError Then
                If cbSurvivorshipHow.Text = "Joint" Then
                    cbSurvivorshipPct.Enabled = True
                    bError = ValidatePct2(cbSurvivorshipPct, ErrorProvider1, ReformatFlag, 0, MaxCOLAPct100)
                Else
                    ClearError(cbSurvivorshipPct, ErrorProvider1)
                    cbSurvivorshipPct.Enabled = False
                End If
            End If
        End If
        ' Though the drop-down only allows 25%, 50% , 75% select from list or enter 1-999
        If (sender Is cbSurvivorshipPct) Then
            bError = ValidatePct(cbSurvivorshipPct, ErrorProvider1, ReformatFlag)
        End If
        If (sender Is cbRollUpPct) Then
            bError = ValidatePct2(cbRollUpPct, ErrorProvider1, ReformatFlag, 0, MaxRollupPct100)
        End If

        If ((sender Is cbRollUpHow) Or
            (sender Is cbRollUpHow) Or
            (sender Is cbSurvivorshipHow) Or
            (sender Is cbCOLA)) Then
            bError = ValidateComboBox(CType(sender, ComboBox), ErrorProvider1, True)
        End If

        If (sender Is YearsDeferredCbo1) Then
            UpdateDisplayOfIncomeRiderValue()
        End If

        ' Validity covers the whole form, not just the sender. Any error left on ErrorProvider1
        ' keeps Save disabled, and this value, not bError, is what gets returned.
        _bFormHasValidData = Not AnyErrorsOnForm(Me, ErrorProvider1)
        UpdateDisplayOfIncomeRiderValue()
        Return _bFormHasValidData
    End Function 'ValidateFieldHandler

    ''' <summary>
    ''' Sets the form fields with the data from the document
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub LoadFormFields()
        _bLoadingFormData = True
        _bFormHasValidData = True     ' assume for now
        cbOwner.Text = _IFAAccount.Owner
        ' An empty owner falls back to the client's full name.
        If cbOwner.Text.Trim.Length = 0 Then
            cbOwner.Text = _document.Client.ClientInfo.FullName
        End If

        ' set default title
        If _IFAAccount.Source = Nothing Then
            If _nAccountCounter > 0 Then
                _IFAAccount.Source = "Solution #" & _nAccountCounter
            Else
                _IFAAccount.Source = "Solution"
            End If
        End If
        cbSource.Text = _IFAAccount.Source
        txtDeposit.Text = Db2Currency(_IFAAccount.Deposit)
        cbBonus.Text = Db2YesNo(_IFAAccount.BonusFlag)
        cbBonusPct.Enabled = _IFAAccount.BonusFlag
        cbBonusPct.Text = Db2Pct(_IFAAccount.BonusPct)
        ' The base year passed to fill is StartYear - YearsOfDeferral, for example 2030 - 5 =
        ' 2025. On Save, both YearsOfDeferral and StartYear are read back from this control.
        YearsDeferredCbo1.fill(_IFAAccount.StartYear - _IFAAccount.YearsOfDeferral, MAX_YEARS)
        YearsDeferredCbo1.Text = _IFAAccount.YearsOfDeferral
        cbRollUpHow.Text = _IFAAccount.RollUpHow
        If cbRollUpHow.Text.Trim.Length = 0 Then
            cbRollUpHow.Text = "Compound"
        End If
        cbRollUpPct.Text = Db2Pct(_IFAAccount.RollUpPct)
        cbPayoutPct.Text = Db2Pct(_IFAAccount.PayoutPct)
        cbSurvivorshipHow.Text = _IFAAccount.SurvivorshipHow
        ' An empty survivorship falls back to Individual at 0.00%, matching what Save writes for
        ' Individual.
        If cbSurvivorshipHow.Text.Trim.Length = 0 Then
            cbSurvivorshipHow.Text = "Individual"
            cbSurvivorshipPct.Text = "0.00%"
        Else
            cbSurvivorshipPct.Text = Db2Pct(_IFAAccount.SurvivorshipPct)
        End If
        cbCOLA.Text = Db2YesNo(_IFAAccount.COLAFlag)
        cbCOLAPct.Enabled = _IFAAccount.COLAFlag
        cbCOLAPct.Text = Db2Pct(_IFAAccount.COLAPct)

        ' Validation runs while loading is still flagged, so the enabled and error changes it
        ' makes raise no dirty events.
        ValidateForm()
        _bLoadingFormData = False
    End Sub 'LoadFormFields

    ''' <summary>
    ''' Validates the form by validating each field on the form
    ''' </summary>
    ''' <remarks>Sets _bFormHasValidData accordingly</remarks>
    Private Sub ValidateForm()

        ' the following are always enabled
        ValidateFieldHandler(cbBonus, False)
        ' only validate pct if flag enabled
        If YesNo2Db(cbBonus.Text) Then
            ValidateFieldHandler(cbBonusPct, False)
        Else
            ErrorProvider1.SetError(cbBonusPct, Nothing)
        End If
        ValidateFieldHandler(YearsDeferredCbo1, False)
        ValidateFieldHandler(cbRollUpHow, False)
        ValidateFieldHandler(cbRollUpPct, False)
        ValidateFieldHandler(cbPayoutPct, False)
        ValidateFieldHandler(cbSurvivorshipHow, False)
        ValidateFieldHandler(cbSurvivorshipPct, False)
        ValidateFieldHandler(cbCOLA, False)
        ' only validate pct if flag enabled
        If YesNo2Db(cbCOLA.Text) Then
            ValidateFieldHandler(cbCOLAPct, False)
        Else
            ErrorProvider1.SetError(cbCOLAPct, Nothing)
        End If

        ' title must be filled in and be unique
        ' check the title
        If cbSource.Text = "" Then
            ' The title check runs after the last ValidateFieldHandler call, so an error set here
            ' is not counted in _bFormHasValidData until the next field validation.
            SetError(cbSource, ErrorProvider1, "The Title/Description field can not be left blank.")
        ElseIf Not _document.IsColumnHeaderUnique(_IFAAccount, cbOwner.Text, cbSource.Text) Then
            SetError(cbSource, ErrorProvider1, "The Title/Description field must be unique")
        Else
            ClearError(cbSource, ErrorProvider1)
        End If

    End Sub 'ValidateForm
#End Region


#Region " state machine - Handles button clicks and Form editing and document changes "

    ''' <summary>
    ''' Requests the control enter editing mode
    ''' </summary>
    ''' <remarks>Generates BtnEditClicked event and lets state machine handle switch to edit mode</remarks>
    Public Sub RequestToEdit()
        ' Already editing, so no event is sent and the list is not notified again.
        If _state = MyStateEnum.EditingForm Then Exit Sub

        StateEventHandler(GuiEventEnum.BtnEditClicked, New MyEventData)
    End Sub

    ''' <summary>
    ''' state machine (Runs the GUI)
    ''' </summary>
    ''' <param name="MyEvent">Event to dispatch</param>
    ''' <param name="MyEventData">Event arguments</param>
    ''' <remarks>
    ''' Controls transition in states and ensure consistency between appearance, data, and state
    ''' </remarks>
    Private Sub StateEventHandler(ByVal MyEvent As GuiEventEnum, ByVal MyEventData As MyEventData)
        ' Handle transition into with same operations for same state
        If _state = MyStateEnum.Initial Or _state = MyStateEnum.DisplayingForm Then
            Select Case MyEvent
                Case GuiEventEnum.DisplayFormData
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    LoadFormFields()
                    btnSave.Enabled = False
                    btnCancel.Enabled = False
                ' Only Cancel is enabled here. Save waits for a dirty event that leaves the form
                ' valid.
                Case GuiEventEnum.BtnEditClicked
                    SetState(MyStateEnum.EditingForm, MyEvent)
                    btnCancel.Enabled = True
                Case GuiEventEnum.FormDirtyEvent            ' formdirty also handles changes in document
                    SEH_HandleFormDirtyEvent(MyEvent, MyEventData)
                Case Else
                    ' An unexpected event reloads from the account and discards edits in the
                    ' controls.
                    ShowError("IFAUC: Unexpected event: " & "state=" & _state.ToString() & ", " & _
                              "event=" & MyEvent, Nothing)
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    LoadFormFields()
                    btnSave.Enabled = False
                    btnCancel.Enabled = False
            End Select

        ' Handle transition into with same operations for same state
        ElseIf _state = MyStateEnum.EditingForm Then
            Select Case MyEvent
                Case GuiEventEnum.BtnCancelClicked
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    LoadFormFields()
                    btnSave.Enabled = False
                    btnCancel.Enabled = False
                    ' Cancel reloads the saved values before telling the list.
                    NotifyObservers(GuiEventEnum.BtnCancelClicked)
                Case GuiEventEnum.BtnSaveClicked
                    Try
                        ' No need to validate here, Save is disabled unless data is valid
                        SetState(MyStateEnum.DisplayingForm, MyEvent)
                        _IFAAccount.Owner = cbOwner.Text
                        _IFAAccount.Source = cbSource.Text
                        _IFAAccount.Deposit = CDbl(txtDeposit.Text)
                        _IFAAccount.BonusFlag = YesNo2Db(cbBonus.Text)
                        ' BonusPct and COLAPct are saved even when their flag is No.
                        _IFAAccount.BonusPct = Pct2Db(cbBonusPct.Text)
                        _IFAAccount.YearsOfDeferral = YearsDeferredCbo1.NumYearsDeferred
                        _IFAAccount.StartYear = YearsDeferredCbo1.Year
                        _IFAAccount.RollUpHow = cbRollUpHow.Text
                        _IFAAccount.RollUpPct = Pct2Db(cbRollUpPct.Text)
                        _IFAAccount.PayoutPct = Pct2Db(cbPayoutPct.Text)
                        _IFAAccount.SurvivorshipHow = cbSurvivorshipHow.Text
                        ' The comparison ignores case. Individual always saves 0, whatever the
                        ' percentage box shows.
                        If cbSurvivorshipHow.Text.ToLower = "individual" Then
                            _IFAAccount.SurvivorshipPct = 0
                        Else
                            _IFAAccount.SurvivorshipPct = Pct2Db(cbSurvivorshipPct.Text)
                        End If
                        _IFAAccount.COLAFlag = YesNo2Db(cbCOLA.Text)
                        _IFAAccount.COLAPct = Pct2Db(cbCOLAPct.Text)
                        btnSave.Enabled = False
                        btnCancel.Enabled = False
                        ' The list is told only after every field has been copied.
                        NotifyObservers(GuiEventEnum.BtnSaveClicked)
                    Catch ex As Exception
                        SetState(MyStateEnum.EditingForm, MyEvent)       'keep state the same but..
                        ShowError("IFAUC: ERROR: Unable to save changes", Nothing)
                    End Try
                Case GuiEventEnum.FormDirtyEvent
                    SEH_HandleFormDirtyEvent(MyEvent, MyEventData)
                Case Else
                    ShowError("IFAUC: Unexpected event: " & "state=" & _state.ToString() & ", " & _
                              "event=" & MyEvent, Nothing)
                    LoadFormFields()
                    SetState(MyStateEnum.DisplayingForm, MyEvent)
                    btnSave.Enabled = False
                    btnCancel.Enabled = False
            End Select
        End If
    End Sub 'StateEventHandler

    ''' <summary>
    ''' Sets state and prevstate vars
    ''' </summary>
    ''' <param name="ToState">New state to set to</param>
    ''' <param name="MyEvent">Event that caused transition</param>
    Private Sub SetState(ByVal ToState As MyStateEnum, ByVal MyEvent As GuiEventEnum)
        If _state <> ToState Then
            ' just checking
        End If
        ' SEH_HandleFormDirtyEvent reads _prevState to tell the first edit apart from later ones.
        _prevState = _state
        _state = ToState
    End Sub 

    ''' <summary>
    ''' Handles update of document object and data validation
    ''' </summary>
    ''' <param name="MyEvent">dirty event that caused transition</param>
    ''' <param name="MyEventData">data associated with transition</param>
    ''' <remarks>Let handlers transition methods do transitions</remarks>
    Private Sub SEH_HandleFormDirtyEvent(
            ByVal MyEvent As GuiEventEnum,
            ByVal MyEventData As MyEventData)

        SetState(MyStateEnum.EditingForm, MyEvent)
        ValidateFieldHandler(MyEventData.Sender, False)

        ' cannot save if not valid
        If _bFormHasValidData Then
            btnSave.Enabled = True
            btnCancel.Enabled = True
        Else
            btnSave.Enabled = False  'can save if the the state is editing the form
            btnCancel.Enabled = True  'if valid data, the editor can move to another SurrIncomeAccount without saving changes
        End If
        ' Observers hear only the first dirty event after display or load, not every keystroke
        ' while already editing.
        If _prevState = MyStateEnum.DisplayingForm Or _prevState = MyStateEnum.Initial Then
            NotifyObservers(GuiEventEnum.FormDirtyEvent)
        End If

    End Sub 'SEH_HandleFormDirtyEvent
#End Region

#Region " GUI Methods "

    ''' <summary>
    ''' Updates display of read-only income rider value
    ''' </summary>
    ''' <remarks>
    ''' Called on each change to a supporting value as well as loading and validation
    ''' </remarks>
    Private Sub UpdateDisplayOfIncomeRiderValue()
        ' The payout is recomputed from the raw text of the boxes without validating them. Payout
        ' %, survivorship and COLA do not feed it.
        Try
            ' don't need to validate
            Dim dIncomeRiderAmount As Double = IFAAccount.CalcIncomeRiderAmount(
                    Currency2Db(txtDeposit.Text),
                    YesNo2Db(cbBonus.Text),
                    Pct2Db(cbBonusPct.Text),
                    YearsDeferredCbo1.NumYearsDeferred,
                    Pct2Db(cbRollUpPct.Text),
                    cbRollUpHow.Text)
            ' always display in currency format
            lblIncomeRiderValue.Text = Db2Currency(dIncomeRiderAmount)
        Catch ex As Exception
            ' If any value fails to convert, the deposit text is shown as it stands.
            lblIncomeRiderValue.Text = txtDeposit.Text
        End Try
    End Sub 'UpdateDisplayOfIncomeRiderValue

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        StateEventHandler(GuiEventEnum.BtnSaveClicked, New MyEventData(sender, Nothing))
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        StateEventHandler(GuiEventEnum.BtnCancelClicked, New MyEventData(sender, e))
    End Sub
#End Region

#Region " Observer Handlers "

    ''' <summary>
    ''' sets listener to notify when data changes
    ''' </summary>
    ''' <param name="UserControlEditCBHandler">handler to tell list to change</param>
    ''' <remarks>currently only on handler can be used to keep it simple</remarks>
    Public Sub setListListener(UserControlEditCBHandler As IUserControlEditCB)
        ' Only one listener is kept, and a later call replaces it.
        _UserControlEditCBHandler = UserControlEditCBHandler
    End Sub

    ''' <summary>
    ''' notifies observers of state change
    ''' </summary>
    ''' <param name="TheEvent">event that changed state</param>
    ''' <remarks>this method keeps track of the observers and notifies them.
    ''' Retained for future use when multiple handlers may exist for an event</remarks>
    Private Sub NotifyObservers(ByVal TheEvent As GuiEventEnum)
        'need to notify of any change to the data.
        If Not _UserControlEditCBHandler Is Nothing Then
            ' Without a listener the event is dropped.
            _UserControlEditCBHandler.HandleUCEvent(TheEvent)
        End If
    End Sub 'NotifyObservers

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' User has changed title / description in combo box
    ''' </summary>
    ''' <param name="sender">control sending event</param>
    ''' <param name="e">arguments</param>
    ''' <remarks>
    ''' Combo boxes give events in load before they have events for user changes
    ''' </remarks>
    Private Sub cbSource_TextChanged(sender As Object, e As EventArgs) Handles cbSource.TextChanged
        ' This handler is wired with Handles, not through the dispatcher, so it runs even while
        ' _bLoadingFormData is True. LoadFormFields sets cbSource before the deposit and
        ' percentage boxes, so ValidateForm then runs against partly loaded fields.
        ValidateForm()
    End Sub
#End Region

    ''' <summary>
    ''' ActiveDocument is read on each access and not cached.
    ''' </summary>
    Private ReadOnly Property _document As DocWithChoices
        Get
            Return ActiveDocument
        End Get
    End Property
End Class 'IncomeFromAssetUC
