' Start screen from which the user creates a new document or opens an existing one; both paths end
' by handing a client to the global form manager, which switches to the client-info screen. Load
' makes sure the document folder exists and points the open dialog at it with the
' document-extension filter. Each activation rescans that folder recursively and rebuilds the
' recent list from the folders that hold matching files.
Imports Softgroup.NetResize.WinForms

Public Class MainForm

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()

    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Dim CurrentDoc As New Entities.DocWithChoices
        Globals.FormManager.SwitchToClientInfo(Entities.Client.CreateClient(CurrentDoc))
    End Sub

    Public Sub New()
        ' For designer
        InitializeComponent()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GUIUtil.CreateDirIfNecessary(CurrentDocPath)

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Retire Now Files (*" & Docx_Ext & ")|*" & Docx_Ext
        OpenFileDialog1.InitialDirectory = CurrentDocPath
    End Sub

    Private Sub btnClearRecentFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearRecentFiles.Click
        lstRecentFiles.Items.Clear()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            OpenValmemexAppDocument(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub lstRecentFiles_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstRecentFiles.DoubleClick
        ' The list holds folder paths, not file names, so the chosen folder is what gets opened;
        ' with no selection the item is Nothing, and VB's string comparison treats Nothing and ""
        ' alike, so both are skipped.
        Dim folderPath As String = lstRecentFiles.SelectedItem
        If folderPath <> Nothing Then
            OpenValmemexAppDocument(folderPath)
        End If
    End Sub

    Private Sub OpenValmemexAppDocument(ByVal TheFilename As String)
        ' When OpenDocument returns Nothing, the active document and the current form are left
        ' unchanged.
        Dim theDoc As valmemex.Entities.DocWithChoices = valmemex.Entities.DocWithChoices.OpenDocument(TheFilename, True)
        If theDoc IsNot Nothing Then
            ' Set global doc and switch form.
            ActiveDocument = theDoc     'No results.
            Globals.FormManager.SwitchToClientInfo(theDoc.Client)
        End If
    End Sub

    Private Sub MainForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim files = My.Computer.FileSystem.GetFiles( _
            CurrentDocPath, FileIO.SearchOption.SearchAllSubDirectories, "*" & Docx_Ext)

        ' Clearing before the rescan keeps repeated activations from adding duplicates, and it
        ' means the clear button only empties the list until the next activation.
        lstRecentFiles.Items.Clear()
        For Each filepath In files
            ' Both sides are lowercased so that files under the migrated results folder are left
            ' out whatever the letter case of the path.
            If Not filepath.ToLower.StartsWith(MigratedResultsDir.ToLower) Then
                lstRecentFiles.Items.Add(IO.Path.GetDirectoryName(filepath))
            End If
        Next
        lblRetireNowDir.Text = CurrentDocPath
    End Sub

End Class
