''' <summary>
''' Lets the user list, add, copy, edit, delete and reorder the income source accounts held in the
''' active choice of the active document. Every button click and grid selection is turned into a
''' MyEventEnum value and passed to StateEventHandler, which acts according to the current
''' MyStateEnum. RefreshDgvList rebuilds the grid from _choice.Accounts, selects a row, and sets the
''' state and button enabling to match. DisplayAccount copies an entity into the detail controls and
''' UpdateAccount copies them back, after which the document is saved. The state, the new-entity
''' flag, both selected-row indices and the current entity are fields shared by all of these
''' handlers.
''' </summary>
Public Class IncomeSourcesForm
    Inherits DocumentEditBaseForm

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' NothingSelected means no row is selected and only New is enabled. DisplayingAccount shows a
    ''' grid row read-only. EditingAccount unlocks the detail box and locks the grid.
    ''' </summary>
    Public Enum MyStateEnum
        NothingSelected
        DisplayingAccount
        EditingAccount
    End Enum

    ''' <summary>
    ''' Inputs to StateEventHandler. DgvAccountSelected is raised by both CellClick and
    ''' SelectionChanged, after they have set the current entity and row indices.
    ''' </summary>
    Public Enum MyEventEnum
        BtnNewClicked
        BtnCopyClicked
        BtnEditClicked
        BtnDeleteClicked
        BtnSaveClicked
        BtnCancelClicked
        DgvAccountSelected
    End Enum


    ''' <summary>
    ''' Read from ActiveDocument on each access, so the form always works on whichever document is
    ''' active at that moment.
    ''' </summary>
    Private ReadOnly Property _document As Entities.DocWithChoices
        Get
            Return ActiveDocument

        End Get
    End Property

    ''' <summary>
    ''' The account list lives on the active choice, so changing the active choice changes which
    ''' list the form lists and edits.
    ''' </summary>
    Private ReadOnly Property _choice As Choice
        Get
            Return ActiveDocument.ActiveChoice
        End Get
    End Property

    Private _state As MyStateEnum
    ''' <summary>
    ''' True while the entity being edited came from New or Copy and is not yet in Accounts; Save
    ''' appends the entity only when this is set.
    ''' </summary>
    Private _isNew As Boolean
    ''' <summary>
    ''' Index of the selected row, or -1 for none. Grid rows are added in Accounts order, so this is
    ''' also the index into _choice.Accounts.
    ''' </summary>
    Private _dgvSelectedRowIdx As Integer
    ''' <summary>
    ''' Row to reselect on Cancel. New sets _dgvSelectedRowIdx to -1 but leaves this value alone, so
    ''' cancelling goes back to the row shown before.
    ''' </summary>
    Private _lastDgvSelectedRowIdx As Integer
    ''' <summary>
    ''' Entity shown in the detail controls. For an existing account it is taken from
    ''' _choice.Accounts by index, and Save writes the controls into it without inserting it again.
    ''' </summary>
    Private _incomeSourceAccount As Entities.IncomeSourceAccount

    ''' <summary>
    ''' Starts with nothing selected and both row indices at -1; the first Activated then loads the
    ''' grid.
    ''' </summary>
    Private Sub IncomeSourcesForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        _state = MyStateEnum.NothingSelected
        _dgvSelectedRowIdx = -1
        _lastDgvSelectedRowIdx = -1
        _isNew = False
        dgvAccountList.AutoSize = True
    End Sub
    ''' <summary>
    ''' Runs each time the form gains focus. It reloads the combos and the grid only when nothing is
    ''' selected, so an edit in progress survives switching windows.
    ''' </summary>
    Private Sub IncomeSourcesForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Coming from another tab resets the state to NothingSelected, which forces the full
        ' reload below.
        If TabControl1.SelectedIndex <> 1 Then       'In case they changed tabs
            TabControl1.SelectedIndex = 1
            _state = MyStateEnum.NothingSelected
        End If

        If _state = MyStateEnum.NothingSelected Then
            UpdateCombos()
            dgvAccountList.Rows.Clear()
            ' -2 asks RefreshDgvList to select the first row if there is one, so the form ends in
            ' DisplayingAccount; with no accounts it stays in NothingSelected.
            Me.RefreshDgvList(False, -2)
        End If

        ErrorProvider1.Clear()
        cbSource.BackColor = Color.White

        lblDuplicateAccountNamesWarning.Visible = False
        AllowMovingToAnotherTab()
        ' The active choice name is shown only when the document has more than one choice.
        If _document.Choices.Count > 1 Then
            lblActiveTabLabel.Visible = True
            lblActiveTabName.Visible = True
            lblActiveTabName.Text = _document.ActiveChoiceName
        End If
        SetFormTitle("RetireNow - " & _document.Client.ClientInfo.FullName)

    End Sub

    ''' <summary>
    ''' Adds the owner names first, then rebuilds the year ranges for the current owner text.
    ''' </summary>
    Private Sub UpdateCombos()
        UpdateOwnerComboIfNecessary()
        UpdateStartAndEndCombo()
    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        StateEventHandler(MyEventEnum.BtnNewClicked)
    End Sub


    ''' <summary>
    ''' Two-level dispatch: first on _state, then on the event. Any state/event pair not listed goes
    ''' to HandleUnexpectedStateTransition, which shows a message and resets the grid.
    ''' </summary>
    Private Sub StateEventHandler(ByVal MyEvent As MyEventEnum)
        If _state = MyStateEnum.NothingSelected Then
            Select Case MyEvent
                Case MyEventEnum.BtnNewClicked
                    SEH_HandleBtnNewClicked()

                ' The caller has already set _incomeSourceAccount and both indices; this case only
                ' shows the entity read-only.
                Case MyEventEnum.DgvAccountSelected
                    DisplayAccount(_incomeSourceAccount)
                    _state = MyStateEnum.DisplayingAccount
                    _isNew = False
                    gboxAccountDetails.Enabled = False


                Case Else
                    HandleUnexpectedStateTransition(MyEvent)

            End Select


        ElseIf _state = MyStateEnum.EditingAccount Then
            Select Case MyEvent
                Case MyEventEnum.BtnSaveClicked
                    ' A blank source blocks the save, and the form stays in EditingAccount with
                    ' the error marked.
                    If cbSource.Text.Trim = "" Then
                        SetError(cbSource, ErrorProvider1, "This field must have some value.")
                    Else
                        ' The list is created on the first save. The new row index becomes the
                        ' last position; for example, with 3 accounts the new one lands at index 3
                        ' and is then selected.
                        If _isNew Then
                            If _choice.Accounts Is Nothing Then
                                _choice.Accounts = New List(Of Entities.IncomeSourceAccount)
                            End If
                            _choice.Accounts.Add(_incomeSourceAccount)
                            _dgvSelectedRowIdx = _choice.Accounts.Count - 1    'Need to set this to the location of the newly added account
                        End If

                        ' Control values are copied into the entity only here, so Cancel can
                        ' discard an edit simply by redisplaying the entity.
                        UpdateAccount(_incomeSourceAccount)

                        _document.Save()
                        gboxAccountDetails.Enabled = False
                        btnNew.Enabled = True
                        btnCopy.Enabled = True
                        btnEdit.Enabled = True
                        btnDelete.Enabled = True
                        btnSave.Enabled = False
                        btnCancel.Enabled = False
                        dgvAccountList.Enabled = True
                        ' The state changes before RefreshDgvList, because setting CurrentCell
                        ' there can raise SelectionChanged. DgvAccountSelected is only a redisplay
                        ' in DisplayingAccount, but in EditingAccount it would hit the unexpected
                        ' branch.
                        SetState(MyStateEnum.DisplayingAccount, MyEvent)
                        _isNew = False
                        RefreshDgvList(False, _dgvSelectedRowIdx)
                        EnableDisableMoveUpDown()
                    End If

                    ' Runs whether or not the save went through, so a blank-source error keeps the
                    ' user on this tab.
                    If AnyErrorsOnForm(Me, ErrorProvider1) Then
                        PreventMovingToAnotherTab()
                    Else
                        AllowMovingToAnotherTab()
                    End If

                ' Redisplays from Accounts instead of the controls. A New or Copy entity that was
                ' never appended just disappears, and if _lastDgvSelectedRowIdx is -1 the form
                ' drops to NothingSelected.
                Case MyEventEnum.BtnCancelClicked
                    SetState(MyStateEnum.DisplayingAccount, MyEvent)
                    _isNew = False
                    RefreshDgvList(False, _lastDgvSelectedRowIdx)
                    AllowMovingToAnotherTab()
                    EnableDisableMoveUpDown()

                ' Selecting in the grid or pressing New/Edit/Copy/Delete is not valid while
                ' editing; the grid and these buttons are disabled in this state.
                Case Else
                    HandleUnexpectedStateTransition(MyEvent)
                    AllowMovingToAnotherTab()
                    EnableDisableMoveUpDown()
            End Select

        ElseIf _state = MyStateEnum.DisplayingAccount Then
            Select Case MyEvent
                ' SetState comes before EnableDisableMoveUpDown so that both move buttons see
                ' EditingAccount and are disabled.
                Case MyEventEnum.BtnEditClicked
                    SetState(MyStateEnum.EditingAccount, MyEvent)
                    _isNew = False
                    gboxAccountDetails.Enabled = True
                    btnNew.Enabled = False
                    btnCopy.Enabled = False
                    btnEdit.Enabled = False
                    btnDelete.Enabled = False
                    btnSave.Enabled = True
                    btnCancel.Enabled = True
                    dgvAccountList.Enabled = False
                    cbOwner.Focus()
                    UpdateOwnerComboIfNecessary()
                    PreventMovingToAnotherTab()
                    EnableDisableMoveUpDown()

                Case MyEventEnum.BtnNewClicked
                    SEH_HandleBtnNewClicked()


                ' Edits a clone of the displayed account with "-copy" added to Source, so the
                ' owner/source pair differs from the original for the uniqueness check. _isNew is
                ' still False while DisplayAccount sets cbSource.Text, so the source TextChanged
                ' handler does not reset the copied start year. The 0 set in the row index is
                ' replaced by the appended position on Save.
                Case MyEventEnum.BtnCopyClicked
                    _dgvSelectedRowIdx = 0
                    _incomeSourceAccount = _incomeSourceAccount.Clone
                    _incomeSourceAccount.Source = _incomeSourceAccount.Source & "-copy"
                    DisplayAccount(_incomeSourceAccount)
                    SetState(MyStateEnum.EditingAccount, MyEvent)
                    _isNew = True
                    UpdateOwnerComboIfNecessary()   'So it's in sync with investmentAccount
                    EnableDisableMoveUpDown()
                    gboxAccountDetails.Enabled = True
                    btnNew.Enabled = False
                    btnCopy.Enabled = False
                    btnEdit.Enabled = False
                    btnDelete.Enabled = False
                    btnSave.Enabled = True
                    btnCancel.Enabled = True
                    PreventMovingToAnotherTab()
                    dgvAccountList.Enabled = False

                ' Removes the account and saves right away. It then reselects the same index, or
                ' the one before if the last row was deleted: deleting index 2 of 3 selects index
                ' 1, and deleting the only account gives -1 and NothingSelected.
                Case MyEventEnum.BtnDeleteClicked
                    _choice.Accounts.RemoveAt(_dgvSelectedRowIdx)
                    _document.Save()
                    Dim newDgvSelectedRowIdx As Integer = _dgvSelectedRowIdx
                    If newDgvSelectedRowIdx >= _choice.Accounts.Count Then newDgvSelectedRowIdx = newDgvSelectedRowIdx - 1
                    If _choice.Accounts.Count > 0 Then
                        RefreshDgvList(True, newDgvSelectedRowIdx)
                    Else
                        RefreshDgvList(True, newDgvSelectedRowIdx)
                    End If

                ' Re-showing the entity is all that is needed here; the grid handler has already
                ' updated the entity and indices.
                Case MyEventEnum.DgvAccountSelected
                    DisplayAccount(_incomeSourceAccount)

                Case Else
                    HandleUnexpectedStateTransition(MyEvent)
            End Select

        Else
            HandleUnexpectedStateTransition(MyEvent)
        End If
    End Sub

    ''' <summary>
    ''' Only assigns the state. All control enabling is done by the callers.
    ''' </summary>
    Private Sub SetState(ByVal ToState As MyStateEnum, ByVal MyEvent As MyEventEnum)
        _state = ToState
    End Sub

    ''' <summary>
    ''' After the message, the form falls back to the first row, which gives DisplayingAccount if
    ''' any accounts exist and NothingSelected otherwise.
    ''' </summary>
    Private Sub HandleUnexpectedStateTransition(ByVal GotEvent As MyEventEnum)
        ShowError("Unexpected situation state [" & _state.ToString & "], event=[" & GotEvent.ToString & "]", Nothing)
        _state = MyStateEnum.NothingSelected
        RefreshDgvList(False, 0)
    End Sub



    ''' <summary>
    ''' Rebuilds all grid rows from _choice.Accounts, one row per account with owner, source,
    ''' monthly amount (AnnualAmount / 12, so 24000 shows 2000), annual amount and ID. It then
    ''' either binds the requested row or clears the selection, and sets _state and the buttons to
    ''' match.
    ''' </summary>
    Private Sub RefreshDgvList(ByVal FromDelete As Boolean, ByVal SelectRowIdx As Integer)
        '--- IF SelectRowIdx=-2 the select first row
        '--- IF SelectRowIdx=-1 then clear out all values and no row select
        '--- IF SelectRowIdx>=0 then select that row

        If _choice.Accounts IsNot Nothing Then
            dgvAccountList.Rows.Clear()
            For Each account As Entities.IncomeSourceAccount In _choice.Accounts
                dgvAccountList.Rows.Add(account.Owner, account.Source, _
                                    (account.AnnualAmount / 12D), _
                                    account.AnnualAmount, account.Account_ID)
            Next

            Dim TotalWidth As Integer = 0
            For Each C As DataGridViewColumn In dgvAccountList.Columns
                If C.Visible Then
                    TotalWidth = TotalWidth + C.Width
                End If
            Next

            dgvAccountList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            If SelectRowIdx = -2 Then
                If _choice.Accounts.Count = 0 Then
                    SelectRowIdx = -1
                Else
                    SelectRowIdx = 0
                End If
            End If

            ' An index past the last row is treated like -1. For example, 5 with 3 rows falls into
            ' the cleared branch.
            If SelectRowIdx >= 0 AndAlso dgvAccountList.RowCount > SelectRowIdx Then
                ' Setting CurrentCell can raise SelectionChanged, which reenters StateEventHandler
                ' with DgvAccountSelected.
                dgvAccountList.CurrentCell = dgvAccountList.Rows(SelectRowIdx).Cells(0)
                ' Makes the selected list entry the current entity, so Edit, Copy and Delete act
                ' on the highlighted row.
                _incomeSourceAccount = _choice.Accounts(SelectRowIdx)
                DisplayAccount(_incomeSourceAccount)
                _state = MyStateEnum.DisplayingAccount
                _dgvSelectedRowIdx = SelectRowIdx
                _lastDgvSelectedRowIdx = SelectRowIdx
                ' Buttons are set after DisplayAccount because setting the source and owner text
                ' there runs MyValidateForm, which also changes btnSave.
                gboxAccountDetails.Enabled = False
                btnNew.Enabled = True
                btnCopy.Enabled = True
                btnEdit.Enabled = True
                btnDelete.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
                AllowMovingToAnotherTab()
                dgvAccountList.Enabled = True
            Else
                _dgvSelectedRowIdx = -1
                _lastDgvSelectedRowIdx = -1
                dgvAccountList.ClearSelection()
                _state = MyStateEnum.NothingSelected
                ' A blank entity clears the detail controls, and the owner falls back to the
                ' client name.
                DisplayAccount(New Entities.IncomeSourceAccount)
                gboxAccountDetails.Enabled = False
                btnNew.Enabled = True
                btnCopy.Enabled = False
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                btnSave.Enabled = False
                btnCancel.Enabled = False
                AllowMovingToAnotherTab()
                dgvAccountList.Enabled = True
            End If
        Else
            ' No account list exists yet: the detail controls are blanked and only New is offered.
            DisplayAccount(New Entities.IncomeSourceAccount)
            _dgvSelectedRowIdx = -1
            _lastDgvSelectedRowIdx = -1
            gboxAccountDetails.Enabled = False
            btnNew.Enabled = True
            btnCopy.Enabled = False
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = False
            btnCancel.Enabled = False
            AllowMovingToAnotherTab()
            dgvAccountList.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by New in both NothingSelected and DisplayingAccount. It clears the selected index
    ''' but keeps _lastDgvSelectedRowIdx for Cancel, and shows a blank entity whose owner defaults
    ''' to the client name.
    ''' </summary>
    Private Sub SEH_HandleBtnNewClicked()
        _dgvSelectedRowIdx = -1
        dgvAccountList.ClearSelection()
        _incomeSourceAccount = New Entities.IncomeSourceAccount
        DisplayAccount(_incomeSourceAccount)
        SetState(MyStateEnum.EditingAccount, MyEventEnum.BtnNewClicked)
        _isNew = True
        EnableDisableMoveUpDown()
        gboxAccountDetails.Enabled = True
        btnNew.Enabled = False
        btnCopy.Enabled = False
        btnEdit.Enabled = False
        btnDelete.Enabled = False
        btnSave.Enabled = True
        btnCancel.Enabled = True
        PreventMovingToAnotherTab()
        dgvAccountList.Enabled = False

        ' cbSurvivor_TextChanged runs only when the text actually changes, so the percentage box
        ' is set here from the displayed Yes/No.
        If YesNo2Db(cbSurvivor.Text) Then
            cbSurvivorPct.Enabled = True
        Else
            cbSurvivorPct.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Adds the client and spouse full names when they are non-empty and not already listed. Items
    ''' are never removed, so a renamed person's old name stays in the list.
    ''' </summary>
    Private Sub UpdateOwnerComboIfNecessary()
        If _document.Client.ClientInfo.FullName <> "" Then
            If cbOwner.Items.Contains(_document.Client.ClientInfo.FullName) = False Then
                cbOwner.Items.Add(_document.Client.ClientInfo.FullName)
            End If
        End If
        If _document.Client.SpouseInfo.FullName <> "" Then
            If cbOwner.Items.Contains(_document.Client.SpouseInfo.FullName) = False Then
                cbOwner.Items.Add(_document.Client.SpouseInfo.FullName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the detail controls into the entity. A start year of 9999 is stored as MyNow.Year,
    ''' and the survivor percentage is forced to 0 when the survivor flag is No.
    ''' </summary>
    Private Sub UpdateAccount(ByVal IncomeSourceAccount As Entities.IncomeSourceAccount)
        IncomeSourceAccount.Owner = cbOwner.Text
        IncomeSourceAccount.Source = cbSource.Text

        If cbStartYear.Year = 9999 Then
            IncomeSourceAccount.StartYear = MyNow.Year
        Else
            IncomeSourceAccount.StartYear = cbStartYear.Year
        End If

        IncomeSourceAccount.EndYear = cbEndYear.Year
        IncomeSourceAccount.COLAFlag = YesNo2Db(cbCOLA.Text)
        IncomeSourceAccount.COLAPct = Pct2Db(cbCOLAPct.Text)
        IncomeSourceAccount.SurvivorBenefitFlag = YesNo2Db(cbSurvivor.Text)
        If IncomeSourceAccount.SurvivorBenefitFlag Then
            IncomeSourceAccount.SurvivorBenefitPct = Pct2Db(cbSurvivorPct.Text)
        Else
            IncomeSourceAccount.SurvivorBenefitPct = 0
        End If
        ' The text box holds a monthly amount, for example 1500 is stored as an AnnualAmount of
        ' 18000.
        IncomeSourceAccount.AnnualAmount = Currency2Db(txtAmount.Text) * 12
    End Sub


    ''' <summary>
    ''' The reverse of UpdateAccount. Assigning control text here raises their change handlers,
    ''' including the source and owner ones that run the year defaults, field visibility and the
    ''' uniqueness check.
    ''' </summary>
    Private Sub DisplayAccount(ByVal IncomeSourceAccount As Entities.IncomeSourceAccount)
        cbOwner.Text = IncomeSourceAccount.Owner

        If cbOwner.Text.Trim.Length = 0 Then
            cbOwner.Text = _document.Client.ClientInfo.FullName
        End If

        cbSource.Text = IncomeSourceAccount.Source

        ' The years are assigned before the ranges are rebuilt for the owner, because
        ' UpdateStartAndEndCombo saves and restores whatever years the combos hold.
        cbStartYear.Year = IncomeSourceAccount.StartYear
        cbEndYear.Year = IncomeSourceAccount.EndYear
        UpdateStartAndEndCombo()

        cbCOLA.Text = Db2YesNo(IncomeSourceAccount.COLAFlag)
        cbCOLAPct.Text = Db2Pct(IncomeSourceAccount.COLAPct)
        cbSurvivorPct.Text = Db2Pct(IncomeSourceAccount.SurvivorBenefitPct)
        ' The Yes/No shown comes from the percentage, not from SurvivorBenefitFlag, so a flag of
        ' True with a percentage of 0 displays No.
        If IncomeSourceAccount.SurvivorBenefitPct = 0 Then
            cbSurvivor.Text = Db2YesNo(False)
        Else
            cbSurvivor.Text = Db2YesNo(True)
        End If

        ' Shows the monthly figure: an AnnualAmount of 18000 displays as 1500.
        txtAmount.Text = Db2Currency(IncomeSourceAccount.AnnualAmount / 12)

        EnableDisableMoveUpDown()

        ApplyColors(Me)
    End Sub

    ''' <summary>
    ''' Both move buttons are off when there are fewer than two accounts or while editing. Otherwise
    ''' the first row can only move down, the last row only up, and any middle row either way; for
    ''' example, index 1 of 3 enables both.
    ''' </summary>
    Private Sub EnableDisableMoveUpDown()
        If _choice.Accounts Is Nothing OrElse _choice.Accounts.Count = 0 OrElse _choice.Accounts.Count = 1 OrElse _state = MyStateEnum.EditingAccount Then
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False

        ElseIf _dgvSelectedRowIdx = 0 Then
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = True

        ElseIf _dgvSelectedRowIdx = _choice.Accounts.Count - 1 Then
            btnMoveUp.Enabled = True
            btnMoveDown.Enabled = False

        Else
            btnMoveUp.Enabled = True
            btnMoveDown.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Matches the client first, then the spouse only if a DOB is present; any other name gives 1.
    ''' </summary>
    Private Function GetAgeForPerson(ByVal PersonName As String) As Integer
        If PersonName = _document.Client.ClientInfo.FullName Then
            Return CalcAge(_document.Client.ClientInfo.DOB)
        ElseIf _document.Client.SpouseInfo IsNot Nothing And PersonName = _document.Client.SpouseInfo.FullName And _document.Client.SpouseInfo.DOB.HasValue Then
            Return CalcAge(_document.Client.SpouseInfo.DOB)
        Else
            Return 1
        End If
    End Function

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        StateEventHandler(MyEventEnum.BtnSaveClicked)
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        StateEventHandler(MyEventEnum.BtnCancelClicked)
    End Sub

    ''' <summary>
    ''' Having a handler at all keeps the grid from showing its default data-error dialog.
    ''' </summary>
    Private Sub dgvAccountList_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvAccountList.DataError
    End Sub

    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click
        StateEventHandler(MyEventEnum.BtnEditClicked)
    End Sub

    Private Sub dgvAccountList_CellContentDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAccountList.CellContentDoubleClick
        ' Double-clicking cell content acts like Edit, which is accepted only in
        ' DisplayingAccount.
        StateEventHandler(MyEventEnum.BtnEditClicked)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        StateEventHandler(MyEventEnum.BtnDeleteClicked)
    End Sub

    ''' <summary>
    ''' Clicks on the column header have RowIndex -1 and are ignored. The entity and both indices
    ''' are set before dispatching so the state handler can use them.
    ''' </summary>
    Private Sub dgvAccountList_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAccountList.CellClick
        If e.RowIndex >= 0 Then
            _incomeSourceAccount = _choice.Accounts(e.RowIndex)
            _dgvSelectedRowIdx = e.RowIndex
            _lastDgvSelectedRowIdx = e.RowIndex
            StateEventHandler(MyEventEnum.DgvAccountSelected)
        End If
    End Sub

    ''' <summary>
    ''' Also covers keyboard moves and the CurrentCell change in RefreshDgvList. A selection cleared
    ''' by Rows.Clear has no selected rows and is skipped.
    ''' </summary>
    Private Sub dgvAccountList_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvAccountList.SelectionChanged
        If dgvAccountList.SelectedRows.Count > 0 Then
            Dim ii = dgvAccountList.SelectedRows(0).Index
            _incomeSourceAccount = _choice.Accounts(ii)
            _dgvSelectedRowIdx = ii
            _lastDgvSelectedRowIdx = ii
            StateEventHandler(MyEventEnum.DgvAccountSelected)
        End If
    End Sub

    Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click
        StateEventHandler(MyEventEnum.BtnCopyClicked)
    End Sub

    Private Sub cbCOLAPct_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cbCOLAPct.Validating
        '--- Do NOT call myvalidateform here!! Makes it get lost.
    End Sub


    ''' <summary>
    ''' Validates live only while editing, so loading values for display marks no errors.
    ''' </summary>
    Private Sub cbSurvivorPct_TextChanged(sender As System.Object, e As System.EventArgs) Handles cbSurvivorPct.TextChanged
        If _state = MyStateEnum.EditingAccount Then
            GUIUtil.ValidatePct(sender, ErrorProvider1, False)
        End If
    End Sub

    ''' <summary>
    ''' Outside editing, any earlier mark is cleared so a stale error does not block tab changes.
    ''' </summary>
    Private Sub cbSurvivorPct_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cbSurvivorPct.Validating
        If _state = MyStateEnum.EditingAccount Then
            GUIUtil.ValidatePct(sender, ErrorProvider1, True)
        Else
            cbSurvivorPct.BackColor = Color.White
            ErrorProvider1.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' The survivor percentage box is enabled or disabled only when ValidateComboBox returns False,
    ''' and then it follows the Yes/No text.
    ''' </summary>
    Private Sub cbSurvivor_TextChanged(sender As System.Object, e As System.EventArgs) Handles cbSurvivor.TextChanged

        If Not ValidateComboBox(sender, ErrorProvider1, True) Then
            If YesNo2Db(cbSurvivor.Text) Then
                cbSurvivorPct.Enabled = True
            Else
                cbSurvivorPct.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' "Social Security" hides the end year and the survivor fields; any other source text shows
    ''' them again.
    ''' </summary>
    Private Sub KeepInputFieldsInSyncWithAccountType()
        '-- Have to keep in sync because this conbo runs before the account type combo.
        '-- Once the amount of fields has stabilzed we can move that line over here.
        If cbSource.Text = "Social Security" Then
            cbEndYear.Visible = False
            lblEndDate.Visible = False
            lblSurvivor.Visible = False
            lblSurvPct.Visible = False
            cbSurvivor.Visible = False
            cbSurvivorPct.Visible = False
        Else
            cbEndYear.Visible = True
            lblEndDate.Visible = True
            lblSurvivor.Visible = True
            lblSurvPct.Visible = True
            cbSurvivor.Visible = True
            cbSurvivorPct.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Refills both year combos for the selected owner's age and then puts back the years they
    ''' held. If assigning a saved year raises an exception, it is ignored and the year left by fill
    ''' stays.
    ''' </summary>
    Private Sub UpdateStartAndEndCombo()

        Dim savedStartYear As Integer = cbStartYear.Year
        Dim savedEndYear As Integer = cbEndYear.Year

        ' The spouse's age is used only when the owner text exactly equals the spouse name;
        ' otherwise, including an empty owner, the client's age is used.
        If cbOwner.Text <> "" AndAlso cbOwner.Text = _document.Client.SpouseInfo.FullName Then
            cbStartYear.fill(MyNow.Year, _document.Client.SpouseInfo.Age, Globals.MAX_YEARS, False)
            cbEndYear.fill(MyNow.Year, _document.Client.SpouseInfo.Age, Globals.MAX_YEARS, True)
        Else
            cbStartYear.fill(MyNow.Year, _document.Client.ClientInfo.Age, Globals.MAX_YEARS, False)
            cbEndYear.fill(MyNow.Year, _document.Client.ClientInfo.Age, Globals.MAX_YEARS, True)
        End If
        Try
            cbStartYear.Year = savedStartYear
        Catch ex As Exception
        End Try
        Try
            cbEndYear.Year = savedEndYear
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sets a default start year from the source text while typing. For new Employment Income or
    ''' rental sources it is MyNow.Year. For new Social Security or Pension sources it is the
    ''' owner's retirement year, and a retirement year earlier than MyNow.Year becomes MyNow.Year.
    ''' An owner matching neither person leaves the year unchanged.
    ''' </summary>
    Private Sub KeepStartEndYearComboBoxInSyncWithAccountType()
        If cbSource.Text = "Employment Income" Or cbSource.Text.ToLower.StartsWith("rental") Then
            If cbStartYear.Year <> MyNow.Year And _isNew Then
                cbStartYear.Year = (MyNow.Year)
            End If

        ElseIf (cbSource.Text = "Social Security" Or cbSource.Text = "Pension") AndAlso _isNew Then

            ' The client and spouse checks are separate Ifs; when both names are equal, the
            ' spouse's retirement year wins because it is applied second.
            If cbOwner.Text = _document.Client.ClientInfo.FullName Then
                If _document.Client.ClientInfo.RetirementDate.Year < MyNow.Year Then
                    cbStartYear.Year = MyNow.Year
                Else
                    cbStartYear.Year = _document.Client.ClientInfo.RetirementDate.Year
                End If
            End If
            If _document.Client.SpouseInfo.FullName.Trim.Length > 0 AndAlso cbOwner.Text = _document.Client.SpouseInfo.FullName Then
                If _document.Client.SpouseInfo.RetirementDate.Year < MyNow.Year Then
                    cbStartYear.Year = MyNow.Year
                Else
                    cbStartYear.Year = _document.Client.SpouseInfo.RetirementDate.Year
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Leaving the owner field refreshes the year ranges for the chosen person and rechecks
    ''' owner/source uniqueness.
    ''' </summary>
    Private Sub cbOwner_Leave(sender As System.Object, e As System.EventArgs) Handles cbOwner.Leave
        UpdateStartAndEndCombo()
        MyValidateForm(sender)
    End Sub

    Private Sub cbOwner_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs)
        UpdateStartAndEndCombo()
    End Sub

    Private Sub cbOwner_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbOwner.SelectedValueChanged
        UpdateStartAndEndCombo()
        MyValidateForm(sender)
    End Sub

    ''' <summary>
    ''' Order matters: start-year defaults, then field visibility, then the uniqueness check on the
    ''' new source text.
    ''' </summary>
    Private Sub cbSource_TextChanged(sender As System.Object, e As System.EventArgs) Handles cbSource.TextChanged
        KeepStartEndYearComboBoxInSyncWithAccountType()
        KeepInputFieldsInSyncWithAccountType()
        MyValidateForm(sender)
    End Sub

    ''' <summary>
    ''' A source picked from the list rebuilds the year ranges instead of applying the start-year
    ''' defaults.
    ''' </summary>
    Private Sub cbSource_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbSource.SelectedValueChanged
        UpdateStartAndEndCombo()
        KeepInputFieldsInSyncWithAccountType()
        MyValidateForm(sender)
    End Sub

    ''' <summary>
    ''' Only changes to the source or owner run the owner/source uniqueness check. A duplicate marks
    ''' the sender, shows the warning and disables Save; a unique pair clears both fields, hides the
    ''' warning and enables Save.
    ''' </summary>
    Private Sub MyValidateForm(ByRef sender As Object, Optional ByVal ReformatFlag As Boolean = False)
        Dim hasErrors As Boolean = False

        If sender Is cbSource Or sender Is cbOwner Then
            If _document.IsColumnHeaderUnique(_incomeSourceAccount, cbOwner.Text, cbSource.Text) = False Then
                SetError(sender, ErrorProvider1, "Name must be unique")
                hasErrors = True

                lblDuplicateAccountNamesWarning.Visible = True
                btnSave.Enabled = False
            Else
                ClearError(cbSource, ErrorProvider1)
                ClearError(cbOwner, ErrorProvider1)
                lblDuplicateAccountNamesWarning.Visible = False
                btnSave.Enabled = True
            End If
        End If


        ' Tab changes are blocked while any error remains on the form, not only the ones set
        ' above.
        If AnyErrorsOnForm(Me, ErrorProvider1) Then
            PreventMovingToAnotherTab()
        Else
            AllowMovingToAnotherTab()
        End If
    End Sub

    ''' <summary>
    ''' Previews the annual figure with the same ×12 that UpdateAccount uses, so 1500 shows 18000.
    ''' </summary>
    Private Sub txtAmount_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAmount.TextChanged
        Dim yearAmount As Double = Currency2Db(txtAmount.Text) * 12
        lblYearlyAmount.Text = Db2Currency(yearAmount)
    End Sub


    ''' <summary>
    ''' Swaps the selected account with the one above it in the list itself; index 2 becomes 1 and
    ''' RefreshDgvList selects it. The new order is kept only in memory, since there is no Save call
    ''' here.
    ''' </summary>
    Private Sub btnMoveUp_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveUp.Click
        If _dgvSelectedRowIdx > 0 And _dgvSelectedRowIdx < _choice.Accounts.Count Then
            '--- Get the one we want to move up
            Dim x As Entities.IncomeSourceAccount = _choice.Accounts.Item(_dgvSelectedRowIdx)
            '--- Remove it from the collection
            _choice.Accounts.RemoveAt(_dgvSelectedRowIdx)
            '--- Insert it one spot up in the collection
            _choice.Accounts.Insert(_dgvSelectedRowIdx - 1, x)
            '--- Set the selected to one minus what it was before (i.e. one up in the list)
            _dgvSelectedRowIdx = _dgvSelectedRowIdx - 1
            '--- Refresh the list and mark x as selected
            RefreshDgvList(False, _dgvSelectedRowIdx)
        End If
    End Sub

    ''' <summary>
    ''' The mirror of move up: the guard stops at Count - 1, so index 0 of 3 moves to 1 and the last
    ''' row cannot move. The list is changed in memory only.
    ''' </summary>
    Private Sub btnMoveDown_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveDown.Click
        If _dgvSelectedRowIdx >= 0 And _dgvSelectedRowIdx < _choice.Accounts.Count - 1 Then
            '--- Get the one we want to move down
            Dim x As Entities.IncomeSourceAccount = _choice.Accounts.Item(_dgvSelectedRowIdx)
            '--- Remove it from the collection
            _choice.Accounts.RemoveAt(_dgvSelectedRowIdx)
            '--- Insert it one spot down in the collection
            _choice.Accounts.Insert(_dgvSelectedRowIdx + 1, x)
            '--- Set the selected to one plus what it was before (i.e. one down in the list)
            _dgvSelectedRowIdx = _dgvSelectedRowIdx + 1
            '--- Refresh the list and mark x as selected
            RefreshDgvList(False, _dgvSelectedRowIdx)
        End If
    End Sub

End Class
