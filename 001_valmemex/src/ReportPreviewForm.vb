' Displays a local report file in the wbPreview browser control, starting from the path given to
' the constructor, and keeps the fields a report deletion needs: startDeleteThread hands
' _reportToDelete and _reportsDir to IncomeForLifeForm.DeleteReport.
Imports System.IO
Imports Infragistics.Win.UltraWinTabControl
Imports valmemex.cslib
Public Class ReportPreviewForm
    Private _displayedFilePath As String
    ''' <summary>
    ''' Use when calling MessageBox.Show
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <remarks></remarks>
    Delegate Sub ShowMsg(ByVal msg As String)
    Private _clickedTab As UltraTab = Nothing

    Private _reportToDelete As String = ""
    Private _reportsDir As String
    Private _tempReport As String = ""
    Private _docCompleted As Boolean = False

    Public Sub New(ByRef defaultFilePath As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wbPreview.Url = New Uri("file:///" & defaultFilePath)
        _displayedFilePath = defaultFilePath
    End Sub

    Private Sub ReportPreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub wbPreview_Navigated(sender As System.Object, e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles wbPreview.Navigated

    End Sub

    Private Sub startDeleteThread()
        IncomeForLifeForm.DeleteReport(_reportToDelete, _reportsDir)
        ' Clearing the name after the call leaves no deletion pending, so a repeat call passes an
        ' empty name rather than the same report again.
        _reportToDelete = ""
    End Sub

    Private Sub ShowMessage(message As String)
        MessageBox.Show(message, "Please enter a valid file name...", MessageBoxButtons.OK)
    End Sub


End Class
