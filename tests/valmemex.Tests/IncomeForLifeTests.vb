Imports System.Drawing
Imports System.IO
Imports valmemex
Imports valmemex.Entities
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabs

''' <summary>
''' The income-for-life report opened as FormManager opens it, behind a saved licence. Ann (66)
''' and Bob (68) were born on 1 January, so their ages in a year do not depend on today's date.
''' </summary>
Public Class IncomeForLifeTests

    ''' <summary>
    ''' This is read once; the expected years and the 1 January birthdays both come from it, so the
    ''' ages in each row stay fixed.
    ''' </summary>
    Private Shared ReadOnly Y As Integer = Now.Year

    Private Shared Function NewDoc() As DocWithChoices
        Dim doc As New DocWithChoices
        Client.CreateClient(doc)
        doc.Client.ClientInfo = New Person With {.FirstName = "Ann", .LastName = "Lee", .DOB = New Date(Y - 66, 1, 1)}
        doc.Client.SpouseInfo = New Person With {.FirstName = "Bob", .LastName = "Lee", .DOB = New Date(Y - 68, 1, 1)}
        With doc.ActiveChoice
            ' Her Social Security starts in Y + 5, so it shows $0 until then.
            .Accounts.Add(New IncomeSourceAccount(Y + 5) With {.Owner = "Ann Lee", .Source = "Social Security", .AnnualAmount = 20000})
            .Accounts.Add(New IncomeSourceAccount(Y) With {.Owner = "Bob Lee", .Source = "Social Security", .AnnualAmount = 10000})
            ' This is the only account with a COLA: 12000 * 1.02 ^ n gives $12,240 in Y + 1 and
            ' $13,249 in Y + 5.
            .Accounts.Add(New IncomeSourceAccount(Y) With {.Owner = "Bob Lee", .Source = "Pension", .AnnualAmount = 12000, .COLAFlag = True, .COLAPct = 0.02, .SurvivorBenefitFlag = True, .SurvivorBenefitPct = 0.5})
            ' With no bonus or deferral the rider amount is the deposit, and 5% of it gives $5,000
            ' a year from Y + 1.
            .IFAAccounts.Add(New IFAAccount With {.Owner = "Ann Lee", .Source = "Annuity", .Deposit = 100000, .StartYear = Y + 1, .PayoutPct = 0.05, .SurvivorshipHow = "Joint", .SurvivorshipPct = 1})
        End With
        Return doc
    End Function

    ''' <summary>
    ''' Saves a licence good for a day, opens the report on the document in a fresh document folder,
    ''' runs the check, then closes the document as File | Close does.
    ''' </summary>
    Private Shared Sub WithReport(doc As DocWithChoices, tabsEnabled As Boolean, check As Action(Of IncomeForLifeForm))
        Dim oldDocPath As String = valmemex.My.MySettings.Default.Doc_Path
        Dim docPath As String = Path.Combine(Path.GetTempPath(), "ifl-" & Guid.NewGuid().ToString("N"))
        ' docPath is the fresh document folder, and tabsEnabled decides whether the licence allows
        ' scenario tabs.
        LetInBehindTheLicence(docPath, tabsEnabled)
        Try
            Globals.ActiveDocument = doc
            ' The document is saved before the screen opens, so FilePath is set for the checks
            ' that read the file on disk.
            doc.Save()
            Globals.FormManager.SwitchToIncomeForLife()
            ' Exactly one report screen must be open; one left over from an earlier test would
            ' fail here.
            Dim f As IncomeForLifeForm = Application.OpenForms.OfType(Of IncomeForLifeForm).Single()
            ' This lets the new screen handle its queued messages before the check looks at it.
            Application.DoEvents()
            check(f)
        Finally
            ' This runs even when the check fails: the test goes back to the main screen and hides
            ' it, so the next test starts the same way; the folder is removed after Doc_Path is
            ' restored.
            Globals.FormManager.SwitchToMainForm()
            Globals.FormManager.MainForm.Hide()
            valmemex.My.MySettings.Default.Doc_Path = oldDocPath
            If Directory.Exists(docPath) Then Directory.Delete(docPath, True)
        End Try
    End Sub

    Private Shared Function Find(Of T As Control)(f As Form, name As String) As T
        ' The search covers nested controls too; Single fails when the name is missing or used
        ' twice.
        Return CType(f.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function Grid(f As Form) As UltraGrid
        Return Find(Of UltraGrid)(f, "reportGrid")
    End Function

    Private Shared Function View(f As Form) As DataGridView
        ' The grid's first child is a DataGridView, and clicks, keys and edits in these tests go
        ' to it.
        Return CType(Grid(f).Controls(0), DataGridView)
    End Function

    ' The texts of one year's row, in column order.
    Private Shared Function YearRow(f As Form, yr As Integer) As String()
        ' The year row is the one whose first cell shows the year.
        Return Grid(f).Rows.Single(Function(r) r.Cells(0).Text = CStr(yr)).Cells.Select(Function(c) c.Text).ToArray()
    End Function

    <Fact>
    Public Sub YearTableShowsEachAccountsPayoutAndTheTotal()
        WithReport(NewDoc(), True,
            Sub(f)
                ' The columns are Year, an age per person by first name, one "Owner - Source"
                ' column per account (income accounts, then annuities), and the total.
                Assert.Equal({"Year", "Ann Age", "Bob Age", "Ann Lee - Social Security", "Bob Lee - Social Security", "Bob Lee - Pension", "Ann Lee - Annuity", "Total"},
                             Grid(f).DisplayLayout.Bands(0).Columns.Select(Function(c) c.Key).ToArray())
                Assert.Equal(31, Grid(f).Rows.Count)
                ' In Y only Bob's incomes pay: 10000 + 12000 = $22,000.
                Assert.Equal({CStr(Y), "66", "68", "$0", "$10,000", "$12,000", "$0", "$22,000"}, YearRow(f, Y))
                ' In Y + 5 all accounts pay: 20000 + 10000 + 13249 + 5000 = $48,249.
                Assert.Equal({CStr(Y + 5), "71", "73", "$20,000", "$10,000", "$13,249", "$5,000", "$48,249"}, YearRow(f, Y + 5))
                Assert.True(f.rbDefault.Checked)
                ' The default titles are the report name, "for" with the client's full name, and
                ' today's date.
                Assert.Equal({"Income for Life Report", "for Ann Lee", Now.ToString("MM/dd/yyyy")},
                             {"headerEditor", "headerEditor2", "headerEditor3"}.Select(Function(n) Find(Of Control)(f, n).Text).ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub ClientDiesAtTheChosenAgeCutsHerAccountsAndRetitlesTheReport()
        WithReport(NewDoc(), True,
            Sub(f)
                f.cbClientDiesAtAge.selectAge(70)
                Assert.True(f.rbClientDies.Checked)
                Assert.Equal(70, Globals.ActiveDocument.ActiveChoice.ReportOptions.ClientDiesAtAge)
                Assert.Equal("Report scenario is Ann Lee dies at age 70", Find(Of Control)(f, "headerEditor2").Text)
                ' The larger Social Security (hers) goes on; his stops from her death.
                Assert.Equal({CStr(Y + 5), "71", "73", "$20,000", "$0", "$13,249", "$5,000", "$38,249"}, YearRow(f, Y + 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub SpouseDiesAndHisSocialSecurityAndPensionShareStopFromThatYear()
        Dim doc As DocWithChoices = NewDoc()
        ' His Social Security began last year, so the model starts then.
        doc.ActiveChoice.Accounts(1).StartYear = Y - 1
        WithReport(doc, True,
            Sub(f)
                ' Bob, 68 now, turns 70 in Y + 2.
                f.cbSpouseDiesAtAge.selectAge(70)
                Assert.Equal(Y + 2, f.cbSpouseDiesAtAge.Year)
                Assert.True(f.rbSpouseDies.Checked)
                Assert.Equal("Report scenario is Bob Lee dies at age 70", Find(Of Control)(f, "headerEditor2").Text)
                ' Y + 1 is before his death: 10000 + 12240 + 5000 = $27,240. In Y + 2 the pension
                ' pays its 50% share, 12000 * 1.02 ^ 2 * 0.5 = 6242.4, shown as $6,242, and the
                ' total is $11,242.
                Assert.Equal({CStr(Y + 1), "67", "69", "$0", "$10,000", "$12,240", "$5,000", "$27,240"}, YearRow(f, Y + 1))
                ' Her own Social Security starts later, yet his stops in the year he dies.
                Assert.Equal({CStr(Y + 2), "68", "70", "$0", "$0", "$6,242", "$5,000", "$11,242"}, YearRow(f, Y + 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub EditedTitleLineIsKeptInTheScenarioAndSaved()
        WithReport(NewDoc(), True,
            Sub(f)
                Dim line3 As Control = Find(Of Control)(f, "headerEditor3")
                ' The text is set while the box has focus, and focus then moves to Save; the
                ' assert pumps messages until the active choice holds the new line.
                f.Activate()
                line3.Focus()
                line3.Text = "Plan of March"
                f.btnSave.Focus()
                Assert.True(PumpUntil(Function() Globals.ActiveDocument.ActiveChoice.ReportOptions.ReportTitleLine3 = "Plan of March", 5))
                ' The edit reaches the saved file, not only the choice in memory.
                Assert.Contains("Plan of March", File.ReadAllText(Globals.ActiveDocument.FilePath))
            End Sub)
    End Sub

    <Fact>
    Public Sub CommentTypedInTheFirstRowGoesToItsAccountAndAmountsRefuseTyping()
        WithReport(NewDoc(), True,
            Sub(f)
                Dim v As DataGridView = View(f)
                ' Column 5 is Bob's pension, after Year, two ages and two Social Security columns;
                ' row 0 is the comments row, which is why the text lands on Accounts(2).
                v.CurrentCell = v(5, 0)
                ' Becoming current is enough to start editing this cell.
                Assert.True(PumpUntil(Function() v.IsCurrentCellInEditMode, 5))
                v.EditingControl.Text = "half to Ann"
                v.EndEdit()
                Assert.Equal("half to Ann", Globals.ActiveDocument.ActiveChoice.Accounts(2).IncomeForLifeComment)
                ' An amount cell refuses a typed key.
                v.CurrentCell = v(4, 2)
                ' &H100 is the Windows key-down message; the key 9 goes to Bob's Social Security
                ' amount in row 2 (year Y + 1) through the view's protected key handler.
                Dim key As Object() = {Message.Create(v.Handle, &H100, New IntPtr(Keys.D9), IntPtr.Zero)}
                v.GetType().GetMethod("ProcessKeyEventArgs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, key)
                Assert.False(v.IsCurrentCellInEditMode)
            End Sub)
    End Sub


    Private Shared Sub Drag(c As Control, fromPt As Point, toPt As Point, Optional button As MouseButtons = MouseButtons.Left)
        ' A press, one move and a release are each raised on the control directly, and the move
        ' goes straight to the target point.
        Raise(c, "OnMouseDown", New MouseEventArgs(button, 1, fromPt.X, fromPt.Y, 0))
        Raise(c, "OnMouseMove", New MouseEventArgs(button, 0, toPt.X, toPt.Y, 0))
        Raise(c, "OnMouseUp", New MouseEventArgs(button, 1, toPt.X, toPt.Y, 0))
    End Sub

    Private Shared Function Middle(r As Rectangle) As Point
        Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    <Fact>
    Public Sub ColumnDraggedToAnotherPlaceStaysThereWhenTheReportIsRebuilt()
        WithReport(NewDoc(), True,
            Sub(f)
                Dim v As DataGridView = View(f)
                ' Row -1 is the header row: Bob's pension header is dragged onto Ann's Social
                ' Security header at column 3.
                Drag(v, Middle(v.GetCellDisplayRectangle(5, -1, False)), Middle(v.GetCellDisplayRectangle(3, -1, False)))
                Dim pension As UltraGridColumn = Grid(f).DisplayLayout.Bands(0).Columns("Bob Lee - Pension")
                Assert.Equal(3, pension.Header.VisiblePosition)
                ' Changing the scenario rebuilds the report, and the dragged position survives it.
                f.rbClientDies.Checked = True
                Assert.Equal(3, pension.Header.VisiblePosition)
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectedAmountsAreSummed()
        WithReport(NewDoc(), True,
            Sub(f)
                Dim v As DataGridView = View(f)
                ' Row 1 is year Y, Bob's Social Security ($10,000); shift+down adds Y + 1, another
                ' $10,000.
                Dim cell As Point = Middle(v.GetCellDisplayRectangle(4, 1, False))
                Raise(v, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X, cell.Y, 0))
                Raise(v, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, cell.X, cell.Y, 0))
                Raise(v, "OnKeyDown", New KeyEventArgs(Keys.Down Or Keys.Shift))
                Assert.Equal("Sum=$20,000", f.lblSumOfSelection.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAddsAReadOnlyScenarioTabWhenTheLicenceAllowsTabs()
        WithReport(NewDoc(), True,
            Sub(f)
                f.btnSave.PerformClick()
                ' With no scenario chosen the new tab is keyed "Default"; it is read-only,
                ' "(Current)" stays editable, and the choice is written to the file.
                Assert.Equal({"(Current)", "Default"}, f.GetTabReports.Tabs.Select(Function(t) t.Key).ToArray())
                Assert.True(Globals.ActiveDocument.FindChoice("Default").IsReadOnly)
                Assert.False(Globals.ActiveDocument.FindChoice("(Current)").IsReadOnly)
                Assert.Contains("<ChoiceName>Default</ChoiceName>", File.ReadAllText(Globals.ActiveDocument.FilePath))
            End Sub)
    End Sub

    <Fact>
    Public Sub WithoutTheTabsLicenceSaveIsOff()
        WithReport(NewDoc(), False, Sub(f) Assert.False(f.btnSave.Enabled))
    End Sub

    <Fact>
    Public Sub PreviewWritesTheTabsPdfInTheClientsFolderAndShowsIt()
        WithReport(NewDoc(), True,
            Sub(f)
                ' The click must raise no message box.
                Assert.Empty(CloseMessageBoxesDuring(Sub() f.btnPreviewReport.PerformClick()))
                ' The PDF is named after the selected tab and lands in the client's data folder;
                ' "%PDF" starts every PDF file.
                Dim pdf As String = Path.Combine(Globals.GetClientsDataDir(), "(Current).pdf")
                Assert.StartsWith("%PDF", File.ReadAllText(pdf))
                Assert.True(f.wbReportViewer.Visible AndAlso f.btnViewData.Visible)
            End Sub)
    End Sub

    Private Shared Function TabKeys(f As IncomeForLifeForm) As String()
        ' Tabs are sorted by VisibleIndex, as dragging a tab changes its displayed place.
        Return f.GetTabReports.Tabs.OrderBy(Function(t) t.VisibleIndex).Select(Function(t) t.Key).ToArray()
    End Function

    ' Right-clicks the tab and picks the menu item.
    Private Shared Sub TabMenu(f As IncomeForLifeForm, tabKey As String, item As ToolStripItem)
        Dim strip As Control = f.GetTabReports
        ' The tab's screen rectangle comes from its UI element, and a right-click at its middle
        ' must open tabMenu.
        Dim r As Rectangle = f.GetTabReports.UIElement.GetDescendant(GetType(TabItemUIElement), f.GetTabReports.Tabs(tabKey)).Rect
        Raise(strip, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, Middle(r).X, Middle(r).Y, 0))
        Assert.True(f.tabMenu.Visible)
        Dim at As Point = Middle(item.Bounds)
        ' The pointer hovers first, then presses and releases over the item, as a mouse would.
        Raise(f.tabMenu, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, at.X, at.Y, 0))
        Raise(f.tabMenu, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0))
        Raise(f.tabMenu, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0))
    End Sub

    Private Shared Function DocWithPlan() As DocWithChoices
        Dim doc As DocWithChoices = NewDoc()
        ' Plan B is a clone of "(Current)", so it has the same accounts but a spouse-dies-at-70
        ' scenario.
        Dim plan As Choice = doc.ActiveChoice.Clone()
        plan.ChoiceName = "Plan B"
        plan.ReportOptions.ReportKind = ReportKindEnum.Rpt_SpouseDies
        plan.ReportOptions.SpouseDiesAtAge = 70
        doc.Choices.Add(plan)
        Return doc
    End Function

    <Fact>
    Public Sub TabMenuCopiesAndDeletesAScenario()
        WithReport(DocWithPlan(), True,
            Sub(f)
                ' The copy is named Plan B - Copy, is opened at once, and keeps Plan B's scenario
                ' in its title.
                TabMenu(f, "Plan B", f.copy)
                Assert.Equal({"(Current)", "Plan B", "Plan B - Copy"}, TabKeys(f))
                Assert.Equal("Plan B - Copy", f.GetTabReports.SelectedTab.Key)
                Assert.Equal("Report scenario is Bob Lee dies at age 70", Find(Of Control)(f, "headerEditor2").Text)
                TabMenu(f, "Plan B", f.delete)
                Assert.Equal({"(Current)", "Plan B - Copy"}, TabKeys(f))
                Assert.Equal({"(Current)", "Plan B - Copy"}, Globals.ActiveDocument.Choices.Select(Function(c) c.ChoiceName).ToArray())
                Assert.Equal("(Current)", f.GetTabReports.SelectedTab.Key)
                Assert.Equal("for Ann Lee", Find(Of Control)(f, "headerEditor2").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TabMenuRenamesTheOpenScenarioAndItsOptionsStillWork()
        Dim doc As DocWithChoices = DocWithPlan()
        ' Plan B is opened first, so the rename hits the choice on screen.
        doc.ActiveChoiceName = "Plan B"
        WithReport(doc, True,
            Sub(f)
                TabMenu(f, "Plan B", f.rename)
                Assert.True(f.txtTabRename.Visible)
                f.txtTabRename.Text = "Bob at 70"
                Raise(f.txtTabRename, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.Equal({"(Current)", "Bob at 70"}, TabKeys(f))
                Assert.Equal({"(Current)", "Bob at 70"}, Globals.ActiveDocument.Choices.Select(Function(c) c.ChoiceName).ToArray())
                Assert.Equal(ReportKindEnum.Rpt_SpouseDies, Globals.ActiveDocument.FindChoice("Bob at 70").ReportOptions.ReportKind)
                ' ActiveChoice looks the choice up by ActiveChoiceName and falls back to the first
                ' one, so the options only follow the renamed choice if the active name was
                ' renamed with it.
                f.cbClientDiesAtAge.selectAge(70)
                Assert.Equal("Report scenario is Ann Lee dies at age 70", Find(Of Control)(f, "headerEditor2").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggedTabOrderIsKeptWhenTheReportIsOpenedAgain()
        Dim doc As DocWithChoices = DocWithPlan()
        doc.Choices.Add(New Choice With {.ChoiceName = "Plan C"})
        WithReport(doc, True,
            Sub(f)
                Dim strip As Control = f.GetTabReports
                Dim tabRect = Function(key As String) f.GetTabReports.UIElement.GetDescendant(GetType(TabItemUIElement), f.GetTabReports.Tabs(key)).Rect
                ' Plan C is dragged onto Plan B, which swaps them on screen.
                Drag(strip, Middle(tabRect("Plan C")), Middle(tabRect("Plan B")))
                Assert.Equal({"(Current)", "Plan C", "Plan B"}, TabKeys(f))
                ' The screen is closed as leaving it would do, then opened again from the main
                ' screen.
                f.ScreenIsClosing()
                Globals.FormManager.SwitchToMainForm()
                Globals.FormManager.SwitchToIncomeForLife()
                Dim reopened As IncomeForLifeForm = Application.OpenForms.OfType(Of IncomeForLifeForm).Single()
                Assert.Equal({"(Current)", "Plan C", "Plan B"}, TabKeys(reopened))
            End Sub)
    End Sub

    <Fact>
    Public Sub ReadOnlyScenarioLocksItsOptionsUntilTheBoxIsCleared()
        Dim doc As DocWithChoices = DocWithPlan()
        doc.FindChoice("Plan B").IsReadOnly = True
        ' This shows the read-only checkbox; it is put back in Finally so other tests do not see
        ' it.
        valmemex.My.MySettings.Default.DisplayReadOnlyTabCheckbox = True
        Try
            WithReport(doc, True,
                Sub(f)
                    f.GetTabReports.Tabs("Plan B").Selected = True
                    Assert.True(f.ckReadOnly.Visible AndAlso f.ckReadOnly.Checked)
                    ' A read-only scenario shows the box checked and locks both the options and
                    ' Save.
                    Assert.False(f.grpBoxReportOptions.Enabled OrElse f.btnSave.Enabled)
                    ' Clearing the box clears the choice's flag and unlocks both.
                    f.ckReadOnly.Checked = False
                    Assert.False(doc.FindChoice("Plan B").IsReadOnly)
                    Assert.True(f.grpBoxReportOptions.Enabled AndAlso f.btnSave.Enabled)
                End Sub)
        Finally
            valmemex.My.MySettings.Default.DisplayReadOnlyTabCheckbox = False
        End Try
    End Sub

    <Fact>
    Public Sub ResizedReportScreenIsRememberedAtItsOwnSize()
        WithReport(NewDoc(), True,
            Sub(f)
                Dim oldSize As Size = f.Size
                Dim newSize As New Size(f.Width - 40, f.Height - 30)
                ' A smaller size must reach both the shared default screen size and the saved
                ' LastSize setting.
                f.Size = newSize
                Assert.True(PumpUntil(Function() Globals.DefaultScreenSize = newSize AndAlso valmemex.My.Settings.LastSize = newSize, 5))
                ' The old size is restored and waited for, so later tests start at it.
                f.Size = oldSize
                PumpUntil(Function() valmemex.My.Settings.LastSize = oldSize, 5)
            End Sub)
    End Sub

End Class
