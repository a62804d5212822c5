''' <summary>
''' Lets the user list, add, copy, edit, delete and reorder the income-from-assets accounts of the
''' active document's active choice. The accounts appear in a grid, and the selected one appears in
''' an embedded detail user control. Every button click, grid selection and callback from the detail
''' control becomes an event for StateEventHandler. That handler uses the current state to change
''' the choice's IFAAccounts list, the grid rows and the selection fields, then calls DisplayAccount
''' to set which controls are enabled. The grid is kept in the same order as the list, so row ix
''' shows account ix, and the fourth column holds each account's ID, which is used to find rows. New
''' and copied accounts are appended to the end of both until they are saved or cancelled.
''' </summary>
Public Class IncomeFromAssetsForm
    Inherits valmemex.DocumentEditBaseForm
    Implements IUserControlEditCB


#Region "IfaAcct Form State machine"
    '---------- START OF STATE MACHINE CODE -------------------
    ' **** Here is "the Theory" of how the machine should work ****
    ' RULE: Every state responds to every Events.LoadForm and Events.FormDirtyEvent event
    '
    ' NothingSelected - Form initial condition or cleared after a delete of the last account.
    '   LoadForm - display the first account of the list, if any
    '   BtnNewClicked - Create New record & Display It
    '
    ' DisplayingAccount - Currently showing an account, fields are readonly
    '   BtnCopyClicked - make a copy of the displayed account
    '   BtnEditClicked - just make the fields editable
    '   FormDirtyEvent - form moves to EditingAccount state
    '   BtnDeleteClicked - delete current account & display another, if present
    '   BtnNewClicked - Create New record & Display It
    '
    ' EditingAccount - goes to DisplayingAccount on save or cancel
    '----------------------------------------------------------
    Private Enum MyStateEnum
        ''' <summary>
        ''' NothingSelected means no account is shown; DisplayAccount then leaves only the New
        ''' button enabled.
        ''' </summary>
        NothingSelected
        DisplayingAccount
        EditingAccount
    End Enum
    ''' <summary>
    ''' Only the target state is recorded here. Redrawing is left to the caller, which calls
    ''' DisplayAccount after this so that the controls match the new state.
    ''' </summary>
    Private Sub SetState(ByVal ToState As MyStateEnum, ByVal MyEvent As MyEventEnum)
        _state = ToState
    End Sub
    ''' <summary>
    ''' Shows an error naming the current state and event, then resets the form through ReloadForm,
    ''' which resyncs the grid with the list and shows the first account.
    ''' </summary>
    Private Sub HandleUnexpectedStateTransition(ByVal GotEvent As MyEventEnum)
        GUIUtil.ShowError("IFA_Form: Unexpected situation state " & "[" & _state.ToString & "], event=[" & GotEvent.ToString & "]", Nothing)
        ReloadForm()
    End Sub
    ''' <summary>
    ''' DgvAccountSelected comes from grid clicks and selection changes. FormDirtyEvent,
    ''' BtnSaveClicked and BtnCancelClicked come from the detail control through HandleUCEvent, and
    ''' BtnEditClicked comes from either source.
    ''' </summary>
    Private Enum MyEventEnum
        LoadForm
        BtnNewClicked
        BtnCopyClicked
        BtnEditClicked
        BtnDeleteClicked
        DgvAccountSelected
        FormDirtyEvent
        BtnSaveClicked
        BtnCancelClicked
    End Enum
    '---------- END OF STATE MACHINE DEFINITION -------------------
#End Region

    ''' <summary>
    ''' Read from Globals on every use, so the form always works on whichever document is currently
    ''' active.
    ''' </summary>
    Private ReadOnly Property _document As valmemex.Entities.DocWithChoices
        Get
            Return Globals.ActiveDocument
        End Get
    End Property

    ''' <summary>
    ''' Also read on every use, so the list that the grid mirrors is always the active choice's
    ''' IFAAccounts.
    ''' </summary>
    Private ReadOnly Property _choice As Choice
        Get
            Return Globals.ActiveDocument.ActiveChoice
        End Get
    End Property

    Private _state As MyStateEnum
    ''' <summary>
    ''' Holds the event being handled while StateEventHandler runs and is reset to Nothing when it
    ''' ends. SelectionChanged checks it so that selection changes made by the machine itself do not
    ''' re-enter the machine.
    ''' </summary>
    Private _event As MyEventEnum?

    ''' <summary>
    ''' The account shown in the detail control; it is Nothing when none is shown.
    ''' </summary>
    Private _selectedIfaAcct As valmemex.Entities.IFAAccount
    ''' <summary>
    ''' The grid row of the shown account, or -1; the move buttons use it as the list index.
    ''' </summary>
    Private _selectedDgvIdx As Integer
    ''' <summary>
    ''' The account and index to go back to if a New or Copy is cancelled; both are set when that
    ''' New or Copy starts.
    ''' </summary>
    Private _returnToIfaAcct As valmemex.Entities.IFAAccount
    Private _returnToIdx As Integer

    Private _selectedIfaAcctUC As IncomeFromAssetUC

    ''' <summary>
    ''' Grid column holding the account ID. Each row write puts the ID here, and DisplayAccount
    ''' parses it to find an account's row.
    ''' </summary>
    Private Const IFA_ACCT_ID_COL_IDX As Integer = 3

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler Me.dgvAccountList.DataError, AddressOf Me.dgvAccountList_DataError
        ' The detail control is created in code and registered as a listener, so its Edit, Save,
        ' Cancel and dirty notices return through HandleUCEvent.
        _selectedIfaAcctUC = New valmemex.IncomeFromAssetUC
        Me.gboxAccountDetails.Controls.Add(_selectedIfaAcctUC)

        _selectedIfaAcctUC.setListListener(Me)
        Me.gboxAccountDetails.Visible = True
        ' make it disabled to start - editing an account makes it active
        Me.gboxAccountDetails.Enabled = False

        ' Defines form's states & resets machine
        ReloadForm()

        '--------------------------------

        '********************************************************************************

        For Each col As DataGridViewColumn In Me.dgvAccountList.Columns
            ' Programmatic sort mode stops a header click from reordering rows, which would break
            ' the row-equals-list-index match that delete, cancel and the move buttons rely on.
            col.SortMode = DataGridViewColumnSortMode.Programmatic
        Next
    End Sub

    ''' <summary>
    ''' Clears both the selection fields and the return-to fields and forces NothingSelected, so the
    ''' LoadForm event that follows is accepted whatever state the form was in.
    ''' </summary>
    Public Sub ReloadForm()
        '*******************************************************************************
        Me._state = MyStateEnum.NothingSelected
        Me._selectedIfaAcct = Nothing
        Me._selectedDgvIdx = -1
        Me._returnToIfaAcct = Nothing
        Me._returnToIdx = -1

        ' Because the state is now NothingSelected, LoadForm resyncs the grid and shows the first
        ' account, if there is one.
        Me.StateEventHandler(MyEventEnum.LoadForm)

        ' Form level resets
        SetFormTitle("RetireNow - " & Me._document.Client.ClientInfo.FullName)
    End Sub

    ''' <summary>
    ''' The button handlers do nothing but turn clicks into state machine events.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Me.StateEventHandler(MyEventEnum.BtnNewClicked)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Me.StateEventHandler(MyEventEnum.BtnEditClicked)
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Me.StateEventHandler(MyEventEnum.BtnCopyClicked)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Me.StateEventHandler(MyEventEnum.BtnDeleteClicked)
    End Sub

    ''' <summary>
    ''' NothingSelected and DisplayingAccount share one table of events. EditingAccount accepts only
    ''' dirty, save and cancel, so any other event that arrives while editing shows the error and
    ''' reloads the form. The grid and buttons are disabled while editing, which normally keeps
    ''' those events from arriving.
    ''' </summary>
    Private Sub StateEventHandler(ByVal MyEvent As MyEventEnum)
        Me._event = MyEvent

        '*******************************************************************************
        '                N o t h i n g S e l e c t e d   (Initial Form State)
        '*******************************************************************************
        '  RULE: Every state responds to every Events.LoadForm and Events.FormDirtyEvent event
        If Me._state = MyStateEnum.NothingSelected Or Me._state = MyStateEnum.DisplayingAccount Then

            If True Then
                Select Case MyEvent
                    Case MyEventEnum.LoadForm
                        ' Passing -1 syncs the grid rows without selecting one; DisplayAccount
                        ' selects the row afterwards. For example, with three accounts the grid is
                        ' rewritten to three rows, the state becomes DisplayingAccount, and
                        ' account 0 is shown with row 0 selected.
                        Me.RefreshDgvList(-1)
                        If Me._choice.IFAAccounts.Count > 0 Then
                            Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
                            Me._selectedIfaAcct = Me._choice.IFAAccounts(0)
                            Me._selectedDgvIdx = 0
                            Me.DisplayAccount(Me._selectedIfaAcct)
                        Else
                            Me.SetState(MyStateEnum.NothingSelected, MyEvent)
                            Me._selectedIfaAcct = Nothing
                            Me._selectedDgvIdx = -1
                            Me.DisplayAccount(Nothing)
                        End If
                    Case MyEventEnum.BtnNewClicked
                        ' The state is set before DisplayAccount so that DisplayAccount locks the
                        ' grid and buttons and opens the detail control for editing.
                        Me.SetState(MyStateEnum.EditingAccount, MyEvent)
                        ' Remembers where to return if this New is cancelled. If nothing was
                        ' selected, the return account is Nothing and Cancel goes back to
                        ' NothingSelected.
                        Me._returnToIfaAcct = Me._selectedIfaAcct
                        Me._returnToIdx = Me._choice.GetIFAAccountIdx(Me._selectedIfaAcct)
                        Dim newAcct As New valmemex.Entities.IFAAccount
                        newAcct.IsNew = True
                        newAcct.StartYear = Globals.MyNow().Year
                        newAcct.YearsOfDeferral = 0
                        Me._selectedIfaAcct = newAcct
                        ' The index equals the count before Add, which is the last position; for
                        ' example, with two accounts the new one is at index 2. Cancel relies on
                        ' an unsaved new account being last.
                        Me._selectedDgvIdx = Me._choice.IFAAccounts.Count
                        Me._choice.IFAAccounts.Add(Me._selectedIfaAcct)
                        ' The grid row is appended at the same position, so the grid stays aligned
                        ' with the list.
                        Me.AddAcctToList(newAcct)
                        Me.DisplayAccount(Me._selectedIfaAcct)
                        ' Asks the detail control to begin editing; the Copy branch does not make
                        ' this call.
                        Me._selectedIfaAcctUC.RequestToEdit()
                    Case MyEventEnum.BtnCopyClicked
                        Me.SetState(MyStateEnum.EditingAccount, MyEvent)
                        Me._returnToIfaAcct = Me._selectedIfaAcct
                        Me._returnToIdx = Me._choice.GetIFAAccountIdx(Me._selectedIfaAcct)
                        Dim copyOfAcct As valmemex.Entities.IFAAccount
                        ' The copy is marked IsNew so that Cancel removes it again and Save clears
                        ' the flag. Copy is only enabled while an account is displayed, so the
                        ' source account is set here.
                        copyOfAcct = Me._selectedIfaAcct.Clone
                        copyOfAcct.IsNew = True
                        Me._selectedIfaAcct = copyOfAcct
                        Me._selectedDgvIdx = Me._choice.IFAAccounts.Count
                        Me._choice.IFAAccounts.Add(Me._selectedIfaAcct)
                        Me.AddAcctToList(copyOfAcct)
                        Me.DisplayAccount(Me._selectedIfaAcct)
                    Case MyEventEnum.BtnEditClicked
                        Me.SetState(MyStateEnum.EditingAccount, MyEvent)
                        Me.DisplayAccount(Me._selectedIfaAcct)
                        Me._selectedIfaAcctUC.RequestToEdit()
                    ' The account is found by ID rather than by _selectedDgvIdx, and the list item
                    ' and grid row at the same index are removed. Then the account now at that
                    ' index is shown, or the one before it if the last account was deleted, or
                    ' nothing if the list is empty. For example, deleting index 2 of three
                    ' accounts gives ix 2, which is not below the new count of 2, so account 1 is
                    ' shown.
                    Case MyEventEnum.BtnDeleteClicked ' remove current acct
                        ' Method - remove record with acct # from the ifa list & the grid
                        ' Choose one from the list to display
                        For ix As Integer = 0 To Me._choice.IFAAccounts.Count - 1
                            Dim acct As valmemex.Entities.IFAAccount = Me._choice.IFAAccounts.Item(ix)
                            If acct.IFAAccount_ID = Me._selectedIfaAcct.IFAAccount_ID Then
                                Me._choice.IFAAccounts.RemoveAt(ix)
                                Me.dgvAccountList.Rows.RemoveAt(ix)
                                If ix < Me._choice.IFAAccounts.Count Then
                                    Me._selectedIfaAcct = Me._choice.IFAAccounts.Item(ix)
                                    Me._selectedDgvIdx = ix
                                    Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
                                    Me.DisplayAccount(Me._selectedIfaAcct)
                                    Exit For
                                ElseIf ix > 0 Then
                                    ix = ix - 1
                                    Me._selectedIfaAcct = Me._choice.IFAAccounts.Item(ix)
                                    Me._selectedDgvIdx = ix
                                    Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
                                    Me.DisplayAccount(Me._selectedIfaAcct)
                                    Exit For
                                Else
                                    Me._selectedIfaAcct = Nothing
                                    Me._selectedDgvIdx = -1
                                    Me.SetState(MyStateEnum.NothingSelected, MyEvent)
                                    Me.DisplayAccount(Nothing)
                                    Exit For
                                End If
                            End If
                        Next
                        ' The document is saved after every delete, including one where no ID
                        ' matched.
                        Globals.ActiveDocument.Save()
                    ' The grid handlers set _selectedIfaAcct before raising this event; this
                    ' branch only shows that account read-only.
                    Case MyEventEnum.DgvAccountSelected
                        Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
                        Me.DisplayAccount(Me._selectedIfaAcct)
                    Case MyEventEnum.FormDirtyEvent
                        Me.SEH_HandleFormDirtyEvent(MyEvent)
                    Case MyEventEnum.BtnSaveClicked
                        Me.SEH_Save(MyEvent)
                    Case MyEventEnum.BtnCancelClicked
                        Me.SEH_Cancel(MyEvent)
                    Case Else
                        Me.HandleUnexpectedStateTransition(MyEvent)
                End Select
            End If

        ElseIf Me._state = MyStateEnum.EditingAccount Then
            Select Case MyEvent
                Case MyEventEnum.FormDirtyEvent
                    ' This can happen while editing, the form already is in the editing state
                    ' so we can ignore this event
                Case MyEventEnum.BtnSaveClicked
                    Me.SEH_Save(MyEvent)
                Case MyEventEnum.BtnCancelClicked
                    Me.SEH_Cancel(MyEvent)
                Case Else
                    Me.HandleUnexpectedStateTransition(MyEvent)
            End Select
        End If

        Me._event = Nothing
    End Sub

    ''' <summary>
    ''' Handles editing that starts from inside the detail control rather than from the Edit button.
    ''' It moves to EditingAccount and redraws so that the grid and buttons are locked.
    ''' </summary>
    Private Sub SEH_HandleFormDirtyEvent(ByVal MyEvent As MyEventEnum)
        Me.SetState(MyStateEnum.EditingAccount, MyEvent)
        Me.DisplayAccount(Me._selectedIfaAcct)
    End Sub

    ''' <summary>
    ''' The state is set first, so the closing DisplayAccount call shows the account read-only and
    ''' re-enables the grid and buttons. Clearing IsNew means a new account is kept from now on and
    ''' a later Cancel will not remove it.
    ''' </summary>
    Private Sub SEH_Save(ByVal MyEvent As MyEventEnum)
        Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)

        Me.dgvAccountList.Enabled = True
        ' The grid was disabled during editing, so its selected cell is still on the row of the
        ' account being edited.
        Dim dgvRowIndex As Integer = Me.dgvAccountList.SelectedCells(0).RowIndex
        If (Me._selectedIfaAcct.IsNew) Then
            Me._selectedIfaAcct.IsNew = False
        End If
        ' All four cells are rewritten from the account, including the ID column that
        ' DisplayAccount uses to find the row.
        With Me.dgvAccountList.Rows(dgvRowIndex)
            .Cells(0).Value = Me._selectedIfaAcct.Owner
            .Cells(1).Value = Me._selectedIfaAcct.Source
            .Cells(2).Value = Me._selectedIfaAcct.IncomeRiderAmount
            .Cells(IFA_ACCT_ID_COL_IDX).Value = Me._selectedIfaAcct.IFAAccount_ID
        End With

        ' The document is saved only after the grid has been updated.
        Globals.ActiveDocument.Save()
        Me.DisplayAccount(Me._selectedIfaAcct)
    End Sub

    ''' <summary>
    ''' For a new or copied account, this removes the last list item and grid row, which is where
    ''' New and Copy put it, and returns to the account remembered when it was made. For an existing
    ''' account, this method restores no values; it only leaves edit mode and redisplays the account
    ''' object as it now stands.
    ''' </summary>
    Private Sub SEH_Cancel(ByVal MyEvent As MyEventEnum)
        If Me._selectedIfaAcct.IsNew Then
            Dim lastIx As Integer = Me._choice.IFAAccounts.Count - 1
            Me._choice.IFAAccounts.RemoveAt(lastIx)
            Me.dgvAccountList.Rows.RemoveAt(lastIx)
            Me._selectedIfaAcct = Me._returnToIfaAcct
            Me._selectedDgvIdx = Me._returnToIdx
            If Me._selectedIfaAcct Is Nothing Then
                Me.SetState(MyStateEnum.NothingSelected, MyEvent)
            Else
                Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
                Me.dgvAccountList.Rows(Me._returnToIdx).Selected = True
            End If
            Me.DisplayAccount(Me._selectedIfaAcct)
        Else
            Me.SetState(MyStateEnum.DisplayingAccount, MyEvent)
            Me.DisplayAccount(Me._selectedIfaAcct)
        End If

    End Sub
    ''' <summary>
    ''' Rewrites the existing rows in place, appends rows for extra accounts, then trims surplus
    ''' rows from the end, so that afterwards row ix shows account ix. For example, with two
    ''' accounts and four rows, rows 0 and 1 are rewritten and rows 3 and then 2 are removed. A
    ''' selectIdx of -1 selects no row.
    ''' </summary>
    Private Sub RefreshDgvList(ByVal selectIdx As Integer)

        ' update the list to match the datasource controlling it
        ' update the existing rows, add missing ones and remove the extra ones
        For ix As Integer = 0 To Me._choice.IFAAccounts.Count - 1
            Dim ifaAcct As valmemex.Entities.IFAAccount
            ifaAcct = Me._choice.IFAAccounts.Item(ix)
            If ix >= Me.dgvAccountList.Rows.Count Then
                Me.AddAcctToList(ifaAcct)
            Else
                With Me.dgvAccountList.Rows(ix)
                    .Cells(0).Value = ifaAcct.Owner
                    .Cells(1).Value = ifaAcct.Source
                    .Cells(2).Value = ifaAcct.IncomeRiderAmount
                    .Cells(IFA_ACCT_ID_COL_IDX).Value = ifaAcct.IFAAccount_ID
                End With
            End If

            If ix = selectIdx Then
                Me.dgvAccountList.ClearSelection()     ' Mono keeps the other rows selected despite MultiSelect = False
                Me.dgvAccountList.Rows(ix).Selected = True
            End If
        Next

        Do While Me.dgvAccountList.Rows.Count > Me._choice.IFAAccounts.Count AndAlso Me.dgvAccountList.Rows.Count >= 0
            Me.dgvAccountList.Rows.RemoveAt(Me.dgvAccountList.Rows.Count - 1)
        Loop

    End Sub
    Private Sub AddAcctToList(ByVal ifaAcct As valmemex.Entities.IFAAccount)
        ' The cell order must match what SEH_Save and RefreshDgvList write: owner, source, income
        ' rider amount, then ID.
        Me.dgvAccountList.Rows.Add(New Object() {ifaAcct.Owner, ifaAcct.Source, ifaAcct.IncomeRiderAmount, ifaAcct.IFAAccount_ID})
    End Sub



    '*******************************************************************************
    '                I f a T a b  D i s p l a y   C o n t r o l s
    '*******************************************************************************

    Private Sub dgvAccountList_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvAccountList.DataError

    End Sub

    ''' <summary>
    ''' Sets the detail control and every button from _state, so callers change the state before
    ''' calling it. Every caller passes either _selectedIfaAcct or Nothing. With Nothing, it hides
    ''' the detail control, clears the grid selection and leaves only New enabled.
    ''' </summary>
    Private Sub DisplayAccount(ByVal acct As valmemex.Entities.IFAAccount)
        Dim rowAcctId As Long
        If acct Is Nothing Then
            Me._selectedIfaAcct = Nothing
            Me._selectedDgvIdx = -1
            Me._selectedIfaAcctUC.Visible = False
            Me.gboxAccountDetails.Enabled = False
            Me.dgvAccountList.ClearSelection()
            Me.btnNew.Enabled = True
            Me.btnEdit.Enabled = False
            Me.btnCopy.Enabled = False
            Me.btnDelete.Enabled = False
            Me.AllowMovingToAnotherTab()
        Else
            Me._selectedIfaAcctUC.Visible = True
            ' find index of this acct in the datagrid
            For ix As Integer = 0 To Me.dgvAccountList.Rows.Count - 1
                ' The cell goes through CStr and Long.Parse, so every row must hold a numeric ID.
                ' The ID is matched against _selectedIfaAcct, which is the same account as acct
                ' for all callers.
                rowAcctId = Long.Parse(CStr(Me.dgvAccountList.Rows(ix).Cells(IFA_ACCT_ID_COL_IDX).Value))
                If rowAcctId = Me._selectedIfaAcct.IFAAccount_ID Then
                    Me._selectedIfaAcct = acct
                    Me._selectedDgvIdx = ix
                    Me.dgvAccountList.ClearSelection()     ' Mono keeps the other rows selected despite MultiSelect = False
                    Me.dgvAccountList.Rows(ix).Selected = True
                    Exit For
                End If
            Next

            ' While editing, the grid and all buttons are locked and tab switching is blocked
            ' until Save or Cancel leaves this state.
            If Me._state = MyStateEnum.EditingAccount Then
                Me.dgvAccountList.Enabled = False
                Me.btnNew.Enabled = False
                Me.btnEdit.Enabled = False
                Me.btnCopy.Enabled = False
                Me.btnDelete.Enabled = False
                Me._selectedIfaAcctUC.DisplayAccount(Me._selectedIfaAcct, 1, True)
                Me.gboxAccountDetails.Enabled = True
                Me.PreventMovingToAnotherTab()
            Else ' Should be displaying
                Me._selectedIfaAcctUC.DisplayAccount(Me._selectedIfaAcct, 1, False)
                Me.gboxAccountDetails.Enabled = False
                Me.dgvAccountList.Enabled = True
                Me.btnNew.Enabled = True
                Me.btnEdit.Enabled = True
                Me.btnCopy.Enabled = True
                Me.btnDelete.Enabled = True
                Me.AllowMovingToAnotherTab()
            End If
        End If

        'up/down = disabled if unset, less than 2 or while editing
        If Me._choice.IFAAccounts.Count = 0 OrElse Me._choice.IFAAccounts.Count = 1 _
           OrElse Me._state = MyStateEnum.EditingAccount Then
            Me.btnMoveUp.Enabled = False
            Me.btnMoveDown.Enabled = False
        Else
            'down = enabled only if not the last idx
            'up = enabled only if not the 0 index
            Dim selectedRowIdx As Integer = -1
            ' The move buttons are set from the grid's selected row. With three accounts, row 0
            ' gives Up off and Down on, row 2 gives Up on and Down off, and row 1 gives both on.
            ' With no row selected, -1 falls to the last branch and both are enabled.
            If Me.dgvAccountList.SelectedRows.Count > 0 Then
                selectedRowIdx = Me.dgvAccountList.SelectedRows(0).Index
            End If

            If selectedRowIdx = 0 Then
                Me.btnMoveUp.Enabled = False
                Me.btnMoveDown.Enabled = True
            ElseIf selectedRowIdx = Me._choice.IFAAccounts.Count - 1 Then
                Me.btnMoveUp.Enabled = True
                Me.btnMoveDown.Enabled = False
            Else
                Me.btnMoveUp.Enabled = True
                Me.btnMoveDown.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' A click on a different account selects it; indexes outside the list are ignored. The row
    ''' index is not stored here, because DisplayAccount sets _selectedDgvIdx when it finds the row
    ''' by ID.
    ''' </summary>
    Private Sub dgvAccountList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAccountList.CellClick

        If e.RowIndex >= 0 And e.RowIndex < Me._choice.IFAAccounts.Count Then
            If Me._choice.IFAAccounts.Item(e.RowIndex) IsNot Me._selectedIfaAcct Then
                Me._selectedIfaAcct = Me._choice.IFAAccounts.Item(e.RowIndex)
                Me.StateEventHandler(MyEventEnum.DgvAccountSelected)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles selection changes that do not come from a click, such as the keyboard. It is skipped
    ''' while _event has a value, so a selection made inside StateEventHandler cannot start a nested
    ''' DgvAccountSelected during a New, Copy or Delete.
    ''' </summary>
    Private Sub dgvAccountList_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvAccountList.SelectionChanged
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If dgv.SelectedRows.Count > 0 Then
            If Not Me._event.HasValue Then
                If dgv.SelectedCells(0).RowIndex < Me._choice.IFAAccounts.Count Then
                    Me._selectedIfaAcct = Me._choice.IFAAccounts.Item(dgv.SelectedCells(0).RowIndex)
                    Me._selectedDgvIdx = dgv.SelectedCells(0).RowIndex
                    Me.StateEventHandler(MyEventEnum.DgvAccountSelected)
                End If
            End If
        End If
    End Sub

    ' Form goes from inactive to (re)active
    Private Sub IncomeFromAssetsForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each time the form is activated, it switches its tab control to the third tab.
        If Me.TabControl1.SelectedIndex <> 2 Then
            Me.TabControl1.SelectedIndex = 2
        End If

        ' The choice name labels are shown only when the document has more than one choice;
        ' nothing here hides them again.
        If Me._document.Choices.Count > 1 Then
            Me.lblActiveTabLabel.Visible = True
            Me.lblActiveTabName.Visible = True
            Me.lblActiveTabName.Text = Me._document.ActiveChoiceName
        End If
    End Sub

    ' Passes the user control's events on to the state machine
    Public Sub HandleUCEvent(ByVal TheEvent As GUIUtil.GuiEventEnum) Implements IUserControlEditCB.HandleUCEvent
        ' Any other GUI event is ignored.
        Select Case TheEvent
            Case GUIUtil.GuiEventEnum.BtnCancelClicked
                Me.StateEventHandler(MyEventEnum.BtnCancelClicked)
            Case GUIUtil.GuiEventEnum.BtnEditClicked
                Me.StateEventHandler(MyEventEnum.BtnEditClicked)
            Case GUIUtil.GuiEventEnum.BtnSaveClicked
                Me.StateEventHandler(MyEventEnum.BtnSaveClicked)
            Case GUIUtil.GuiEventEnum.FormDirtyEvent
                Me.StateEventHandler(MyEventEnum.FormDirtyEvent)
        End Select
    End Sub

    ' Handle dnd events
    Private Sub dgvAccountList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvAccountList.DragDrop

    End Sub

    ''' <summary>
    ''' Selects the row first if it is a different account, which moves the form to
    ''' DisplayingAccount so the following BtnEditClicked is accepted. The grid is disabled while
    ''' editing, so a double-click cannot arrive in that state.
    ''' </summary>
    Private Sub dgvAccountList_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAccountList.CellDoubleClick
        If e.RowIndex >= 0 And e.RowIndex < Me._choice.IFAAccounts.Count Then
            If Me._choice.IFAAccounts.Item(e.RowIndex) IsNot Me._selectedIfaAcct Then
                Me._selectedIfaAcct = Me._choice.IFAAccounts.Item(e.RowIndex)
                Me._selectedDgvIdx = e.RowIndex
                Me.StateEventHandler(MyEventEnum.DgvAccountSelected)
            End If
            Me.StateEventHandler(MyEventEnum.BtnEditClicked)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected account with the one above it in the choice's list, then RefreshDgvList
    ''' rewrites the rows and reselects the moved account. For example, the account at index 2 moves
    ''' to index 1 and row 1 becomes selected. The document is not saved here.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        If Me._selectedDgvIdx > 0 And Me._selectedDgvIdx < Me._choice.IFAAccounts.Count Then
            Dim moveAcct As valmemex.Entities.IFAAccount
            moveAcct = Me._choice.IFAAccounts.Item(Me._selectedDgvIdx)
            Me._choice.IFAAccounts.RemoveAt(Me._selectedDgvIdx)
            Me._choice.IFAAccounts.Insert(Me._selectedDgvIdx - 1, moveAcct)
            Me._selectedDgvIdx = Me._selectedDgvIdx - 1
            Me.RefreshDgvList(Me._selectedDgvIdx)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Up button. The upper bound of Count minus 1 keeps the last account from moving
    ''' down, and a -1 index fails the lower bound.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        If Me._selectedDgvIdx >= 0 And Me._selectedDgvIdx < Me._choice.IFAAccounts.Count - 1 Then
            Dim moveAcct As valmemex.Entities.IFAAccount
            moveAcct = Me._choice.IFAAccounts.Item(Me._selectedDgvIdx)
            Me._choice.IFAAccounts.RemoveAt(Me._selectedDgvIdx)
            Me._choice.IFAAccounts.Insert(Me._selectedDgvIdx + 1, moveAcct)
            Me._selectedDgvIdx = Me._selectedDgvIdx + 1
            Me.RefreshDgvList(Me._selectedDgvIdx)
        End If
    End Sub

    '****************************************************************************************
    Private Sub IncomeFromAssetsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
