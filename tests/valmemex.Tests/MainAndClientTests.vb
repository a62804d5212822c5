Imports System.IO
Imports System.Reflection
Imports valmemex
Imports valmemex.Entities

''' <summary>
''' The main form, the client screen and the tab strip, joined by FormManager as the program joins
''' them, behind a licence check that a saved AuthInfo lets through.
''' </summary>
<Collection("Settings")>
Public Class MainAndClientTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID-named folder per test instance. The constructor points the program at it, and Dispose
    ''' deletes it together with every client saved inside.
    ''' </summary>
    Private ReadOnly _docDir As String = Path.Combine(Path.GetTempPath(), "mainclient-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Each test starts on the main form, with an empty document folder and a saved licence that
    ''' lets it past the check.
    ''' </summary>
    Public Sub New()
        LetInBehindTheLicence(_docDir)
        Globals.FormManager.SwitchToMainForm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the document screens the way the program does, so none asks to shut down.
        Globals.FormManager.SwitchToMainForm()
        Globals.FormManager.MainForm.Hide()
        Directory.Delete(_docDir, True)
    End Sub

    ''' <summary>
    ''' Raises OnMouseClick at the centre of the tab's own rectangle, as a real click would arrive;
    ''' \ is integer division, giving whole pixel coordinates.
    ''' </summary>
    Private Shared Sub ClickTab(screen As DocumentEditBaseForm, index As Integer)
        Dim r As Drawing.Rectangle = screen.TabControl1.GetTabRect(index)
        Raise(screen.TabControl1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0))
    End Sub

    ''' <summary>
    ''' Client screens can stay open while hidden. The Visible filter picks the one on screen, and
    ''' Single fails unless exactly one is shown.
    ''' </summary>
    Private Shared Function ShownClientScreen() As ClientInfoForm
        Return Application.OpenForms.OfType(Of ClientInfoForm)().Single(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Writes a client straight to disk without using the screens; the tests below find it in a
    ''' folder named from its first and last names.
    ''' </summary>
    Private Sub SaveClient(first As String, last As String)
        Dim doc As New DocWithChoices
        Client.CreateClient(doc)
        doc.Client.ClientInfo.FirstName = first
        doc.Client.ClientInfo.LastName = last
        doc.Client.ClientInfo.DOB = New Date(1960, 1, 15)
        doc.Client.ClientInfo.RetirementAge = 65
        doc.Save()
    End Sub

    ''' <summary>
    ''' Starts a new client through btnCreate and fills only the fields the checks need, leaving the
    ''' screen unsaved.
    ''' </summary>
    Private Function NewClientScreen() As ClientInfoForm
        Globals.FormManager.MainForm.btnCreate.PerformClick()
        Dim screen As ClientInfoForm = ShownClientScreen()
        screen.txtFirstName.Text = "Ann"
        screen.txtLastName.Text = "Lee"
        screen.txtDob.Text = "01/15/1960"
        Return screen
    End Function

    <Fact>
    Public Sub MainFormListsClientFoldersOpensThemAndClearsTheList()
        SaveClient("Ann", "Lee")
        SaveClient("Bob", "Ray")
        Dim main As MainForm = Globals.FormManager.MainForm
        Raise(main, "OnActivated", EventArgs.Empty)
        ' Activation lists one entry per client folder. The order is not relied on, so both sides
        ' are compared sorted.
        Assert.Equal({Path.Combine(_docDir, "Ann Lee"), Path.Combine(_docDir, "Bob Ray")}, main.lstRecentFiles.Items.Cast(Of String).OrderBy(Function(s) s))

        main.lstRecentFiles.SelectedItem = Path.Combine(_docDir, "Bob Ray")
        ' A double-click opens the selected folder and leaves the main form for the client screen.
        Raise(main.lstRecentFiles, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Bob Ray", ShownClientScreen().txtFirstName.Text & " " & ShownClientScreen().txtLastName.Text)
        Assert.False(Globals.FormManager.IsOnMainForm())

        ' What btnOpen does with the file the Open dialog returns (the dialog itself is modal).
        Globals.FormManager.SwitchToMainForm()
        ' OpenValmemexAppDocument is private, so reflection calls it with the document file inside
        ' the client folder, named with MySettings.Docx_Ext.
        main.GetType().GetMethod("OpenValmemexAppDocument", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {Path.Combine(_docDir, "Ann Lee", "Ann Lee" & MySettings.Docx_Ext)})
        Assert.Equal("Ann Lee", Globals.ActiveDocument.Client.ClientInfo.FullName)
        Assert.Equal("01/15/1960", ShownClientScreen().txtDob.Text)

        Globals.FormManager.SwitchToMainForm()
        main.btnClearRecentFiles.PerformClick()
        Assert.Empty(main.lstRecentFiles.Items)
    End Sub

    <Fact>
    Public Sub NewClientIsSavedWithRetirementAgeAndDateInStepThenCancelAndCloseWork()
        Dim screen As ClientInfoForm = NewClientScreen()
        screen.cbRetirementAge.Text = "67"
        ' With a birth year of 1960 and a retirement age of 67, the date is the birthday in 1960 +
        ' 67 = 2027.
        Assert.Equal(New Date(2027, 1, 15), screen.dtpRetirementDate.Value.Date)
        screen.txtSFirstName.Text = "Bob"
        screen.txtSLastName.Text = "Lee"
        screen.txtSDob.Text = "03/10/1962"
        ' The client's picker moves the client's age only; the spouse's age stays as typed (empty).
        screen.dtpRetirementDate.Value = New Date(2026, 1, 15)
        Assert.Equal("66", screen.cbRetirementAge.Text)
        Assert.Equal("", screen.cbSRetirementAge.Text)
        screen.cbSRetirementAge.Text = "65"
        ' A spouse born in 1962 who retires at 65 gives 1962 + 65 = 2027, on the same day and
        ' month as the birthday.
        Assert.Equal(New Date(2027, 3, 10), screen.dtpSRetirementDate.Value.Date)
        screen.txtComment.Text = "likes fishing"
        screen.ckAnnuityStatements.Checked = True
        screen.btnSave.PerformClick()

        ' Reopened from the file Save wrote, found at folder/full name/full name plus Docx_Ext.
        Dim saved As DocWithChoices = DocWithChoices.OpenDocument(Path.Combine(_docDir, "Ann Lee", "Ann Lee" & MySettings.Docx_Ext), False)
        Assert.Equal({"Ann Lee", "1960-01-15", "66", "Bob Lee", "1962-03-10", "65", "likes fishing", "True"},
                     {saved.Client.ClientInfo.FullName, saved.Client.ClientInfo.DOB.Value.ToString("yyyy-MM-dd"), saved.Client.ClientInfo.RetirementAge.ToString(),
                      saved.Client.SpouseInfo.FullName, saved.Client.SpouseInfo.DOB.Value.ToString("yyyy-MM-dd"), saved.Client.SpouseInfo.RetirementAge.ToString(),
                      saved.Client.Comment, saved.Client.ChkLstAnnuityStatements.ToString()})

        ' An unsaved name change and an invalid age disable Close. Cancel brings back the saved
        ' name and clears the age error, so Close works again and returns to the main form.
        screen.txtFirstName.Text = "Annie"
        screen.cbSRetirementAge.Text = "abc"
        Assert.False(screen.btnClose.Enabled)
        screen.btnCancel.PerformClick()
        Assert.Equal("Ann", screen.txtFirstName.Text)
        Assert.Equal("", screen.ErrorProvider1.GetError(screen.cbSRetirementAge))
        screen.btnClose.PerformClick()
        Assert.True(Globals.FormManager.IsOnMainForm())
    End Sub

    <Fact>
    Public Sub ClientChecksRefuseNoLastNameBadDateFutureDateAndTooYoung()
        Dim screen As ClientInfoForm = NewClientScreen()
        ' Reads the text the ErrorProvider holds for a control; an empty string means no error.
        Dim errorOf = Function(c As Control) screen.ErrorProvider1.GetError(c)
        Assert.Equal("", errorOf(screen.txtDob))
        Assert.True(screen.btnSave.Enabled)

        ' A single space counts as no last name.
        screen.txtLastName.Text = " "
        Assert.Equal("You must set the last name", errorOf(screen.txtLastName))
        Assert.False(screen.btnSave.Enabled)
        screen.txtLastName.Text = "Lee"

        screen.txtDob.Text = "13/45/1960"
        Assert.Equal("Enter a date in format MM/DD/YYYY", errorOf(screen.txtDob))
        ' Dates are built from Now so the future-date and under-18 checks hold on any day the
        ' tests run. Ten years old is refused; nineteen is accepted.
        screen.txtDob.Text = Now.AddDays(1).ToString("MM/dd/yyyy")
        Assert.Equal("Future dates are not supported.", errorOf(screen.txtDob))
        screen.txtDob.Text = Now.AddYears(-10).ToString("MM/dd/yyyy")
        Assert.StartsWith("Clients must be 18 or older", errorOf(screen.txtDob))
        Assert.False(screen.btnSave.Enabled)
        screen.txtDob.Text = Now.AddYears(-19).ToString("MM/dd/yyyy")
        Assert.Equal("", errorOf(screen.txtDob))

        screen.txtDob.Text = "01/15/1960"
        Assert.Equal("", errorOf(screen.txtDob))
        ' The age label is compared with GUIUtil.CalcAge rather than a fixed number, so the test
        ' stays right as years pass.
        Assert.Equal(GUIUtil.CalcAge(New Date(1960, 1, 15)).ToString(), screen.lblClientAge.Text)
        Assert.True(screen.btnSave.Enabled)
    End Sub

    <Fact>
    Public Sub TabStripRefusesWhileEditingAndTheReportWithoutDateOfBirth()
        SaveClient("Ann", "Lee")
        ' Opened by folder path this time, and handed straight to the client screen without going
        ' through the main form's list.
        Globals.FormManager.SwitchToClientInfo(DocWithChoices.OpenDocument(Path.Combine(_docDir, "Ann Lee"), False).Client)
        Dim screen As ClientInfoForm = ShownClientScreen()

        ' A spouse's first name without a date of birth is an error until Cancel.
        screen.txtSFirstName.Text = "Bob"
        ' Mono paints a message box's text, so only its caption can be read back.
        Assert.Single(CloseMessageBoxesDuring(Sub() ClickTab(screen, 1)))
        Assert.True(screen.Visible)
        ' Cancel drops the spouse's name. That leaves the missing date of birth as the only thing
        ' below that blocks the tab strip.
        screen.btnCancel.PerformClick()

        Dim person As Person = Globals.ActiveDocument.Client.ClientInfo
        ' The date of birth is cleared in memory on the active document, not through the screen.
        ' The move to tab 3 is then refused and CurTabIndex stays 0.
        person.DOB = Nothing
        Dim shown As List(Of String) = CloseMessageBoxesDuring(Sub() ClickTab(screen, 3))
        Assert.Contains(shown, Function(t) t.Contains("Unable to Move to Another Screen"))
        Assert.Equal(0, Globals.CurTabIndex)

        person.DOB = New Date(1960, 1, 15)
        ' With a date of birth back in place, the click moves to tab 1 and hides the client
        ' screen.
        ClickTab(screen, 1)
        Assert.Equal(1, Globals.CurTabIndex)
        Assert.False(screen.Visible)
    End Sub

    <Fact>
    Public Sub MenuOpensOptionsAboutShowsTheLicenceAndCloseDocumentReturnsToMain()
        Dim main As MainForm = Globals.FormManager.MainForm
        Dim about As String = Nothing
        ' The About box is modal, so PerformClick blocks. This Windows Forms timer ticks inside
        ' that modal loop every 200 ms, reads the box's text and closes it.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.OfType(Of AboutBox)().ToList()
                                        about = box.txtAboutInfo.Text
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        main.AboutVALMEMEXAppToolStripMenuItem.PerformClick()
        closer.Dispose()
        Assert.Contains("Licensed to Name   : Tess Tester", about)
        Assert.Contains("Licensed to Email  : tess@localhost", about)
        ' The expected licence lines come from what the constructor saved, including an expiry 30
        ' days from now.
        Assert.Contains("License expires on : " & Now.AddDays(30).ToShortDateString(), about)

        main.OptionsToolStripMenuItem1.PerformClick()
        Assert.True(Application.OpenForms.OfType(Of OptionsForm)().Any(Function(f) f.Visible))
        ' Options takes the main form's place on screen rather than opening over it.
        Assert.False(main.Visible)

        ' CreateClient returns the new client, which is handed straight to the screen. Close
        ' Current Document then returns to the main form and closes both the client screen and the
        ' Options screen left open.
        Globals.FormManager.SwitchToClientInfo(Client.CreateClient(New DocWithChoices))
        ShownClientScreen().CloseCurrentDocumentToolStripMenuItem.PerformClick()
        Assert.True(Globals.FormManager.IsOnMainForm())
        Assert.Empty(Application.OpenForms.OfType(Of ClientInfoForm)())
        Assert.Empty(Application.OpenForms.OfType(Of OptionsForm)())
    End Sub

End Class
