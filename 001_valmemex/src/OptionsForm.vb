Imports valmemex.Entities

''' <summary>
''' Options screen for the settings no other screen edits. Each setting is stored when Save is
''' clicked; leaving by File | Close Current Document drops unsaved edits, as a new screen is built
''' on every visit. Also holds the one-off move of version-2 documents out of the old database.
''' </summary>
Public Class OptionsForm

    Public Sub New()
        ' For designer
        InitializeComponent()
        txtDocPath.Text = MySettings.CurrentDocPath
        txtColorsPath.Text = MySettings.CurrentAppColorsPath
        chkDebugEnabled.Checked = MySettings.DebugEnabled
        txtDebugFilename.Text = MySettings.DebugFilename
        txtOwner.Text = System.Environment.UserName
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The document folder setter also clears the sub-folder, so it is only written when changed.
        ' An empty box is no folder: the setting keeps, or goes back to, "(default)".
        If txtDocPath.Text.Trim = "" Then
            If My.Settings.Doc_Path.Trim <> "(default)" Then MySettings.CurrentDocPath = "(default)"
        ElseIf txtDocPath.Text <> MySettings.CurrentDocPath Then
            MySettings.CurrentDocPath = txtDocPath.Text
        End If
        GUIUtil.CreateDirIfNecessary(MySettings.CurrentDocPath)
        ' Each setter below calls My.Settings.Save.
        MySettings.CurrentAppColorsPath = txtColorsPath.Text
        MySettings.DebugFilename = txtDebugFilename.Text
        MySettings.DebugEnabled = chkDebugEnabled.Checked
        If chkDebugEnabled.Checked Then cslib.MyLogger.UseLogfile(txtDebugFilename.Text)
        cslib.MyLogger.SetDebugEnabled(chkDebugEnabled.Checked)
        Globals.ApplyColors(Me)
    End Sub

    Private Sub btnBrowseDocPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDocPath.Click
        FolderBrowserDialog1.SelectedPath = txtDocPath.Text
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDocPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnBrowseColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseColors.Click
        OpenFileDialog1.FileName = txtColorsPath.Text
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtColorsPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnOwnerHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOwnerHelp.Click
        GUIUtil.PopupFieldHelp("Options/Owner")
    End Sub

    ''' <summary>
    ''' Copies every version-2 document of the old database at DbFilename into its own version-3
    ''' file, then moves the database and its .rns pointer files into MigratedResultsDir, whose
    ''' existence tells the launcher not to call this again. With no old database it only creates
    ''' that folder. A failure is logged and shown (over ReportTo, which may be Nothing), never
    ''' thrown; the database then stays where it is and the next start tries again.
    ''' </summary>
    Public Shared Sub DoMigrationToV3(ByVal ReportTo As IWin32Window, ByVal DbFilename As String)
        Try
            Dim PointerFiles As New List(Of String)
            If IO.File.Exists(DbFilename) Then
                Db.DbUtil.OpenDb(DbFilename)
                Try
                    Dim query As NHibernate.IQuery = Db.DbUtil.createSession().CreateQuery("FROM Document")
                    For Each OldDoc As Document In query.List(Of Document)()
                        Dim NewDoc As New DocWithChoices
                        NewDoc.Client = OldDoc.Client
                        NewDoc.Client.DocWithChoices = NewDoc
                        If NewDoc.Client.SpouseInfo Is Nothing Then NewDoc.Client.SpouseInfo = New Person
                        ' The old document's accounts become the "(Current)" choice.
                        NewDoc.ActiveChoice.Accounts.AddRange(OldDoc.Accounts)
                        NewDoc.ActiveChoice.IFAAccounts.AddRange(OldDoc.IFAAccounts)
                        NewDoc.Save()
                        ' Save shows its own error and leaves FilePath unset when it fails.
                        If NewDoc.FilePath Is Nothing Then
                            Throw New Exception("Unable to save the document of " & NewDoc.Client.ClientInfo.FullName)
                        End If
                        cslib.MyLogger.Log("Migrated document " & OldDoc.Document_ID & " to " & NewDoc.FilePath)
                        If OldDoc.FilePath IsNot Nothing AndAlso IO.File.Exists(OldDoc.FilePath) Then PointerFiles.Add(OldDoc.FilePath)
                    Next
                Finally
                    Db.DbUtil.CloseDb()
                End Try
            End If

            IO.Directory.CreateDirectory(MigratedResultsDir)
            If IO.File.Exists(DbFilename) Then
                IO.File.Move(DbFilename, IO.Path.Combine(MigratedResultsDir, IO.Path.GetFileName(DbFilename)))
            End If
            For Each PointerFile As String In PointerFiles
                IO.File.Move(PointerFile, IO.Path.Combine(MigratedResultsDir, IO.Path.GetFileName(PointerFile)))
            Next
        Catch ex As Exception
            Dim Msg As String = "Unable to move the documents of the old database" + ControlChars.CrLf _
                + "    " + DbFilename + ControlChars.CrLf _
                + "to the current document format. The next start will try again." + ControlChars.CrLf _
                + ex.Message
            cslib.MyLogger.Log(Msg + ControlChars.CrLf + ex.ToString)
            MessageBox.Show(ReportTo, Msg, "ERROR: Unable to migrate old documents")
        End Try
    End Sub

End Class
