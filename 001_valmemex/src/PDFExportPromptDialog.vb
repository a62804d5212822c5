Imports System.Windows.Forms
Imports System.IO

Public Class PDFExportPromptDialog

    Public ReadOnly Property OriginalFileName As String
        Get
            Return _originalFileName
        End Get
    End Property
    ''' <summary>
    ''' Shared so that the Shared isFileNameValid can read it. Each new dialog overwrites it for
    ''' every caller.
    ''' </summary>
    Private Shared _originalFileName As String

    Public Sub New(ByRef currentName As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _originalFileName = currentName
        txtFileName.Text = currentName
        lblWarning.Text = ""

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim rptDir As String
        ' The dialog must be shown with an Owner. The reports folder comes from the Owner's Owner
        ' when there is one, otherwise from the Owner itself, and either must be an
        ' IncomeForLifeForm.
        If (Not Owner.Owner Is Nothing) Then
            rptDir = CType(Owner.Owner, IncomeForLifeForm).ReportsDir
        Else
            rptDir = CType(Owner, IncomeForLifeForm).ReportsDir
        End If

        If isFileNameValid(txtFileName.Text.Trim, rptDir) = "yes" Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            lblWarning.Text = isFileNameValid(txtFileName.Text.Trim, rptDir)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Returns the literal "yes" when the name is acceptable, otherwise the message to show. The
    ''' unchanged original name passes before any other check, even though its file already exists.
    ''' </summary>
    Public Shared Function isFileNameValid(ByVal text As String, ByVal reportsDir As String) As String

        If Not _originalFileName Is Nothing Then
            If text.ToLower = _originalFileName.ToLower Then
                Return "yes"
            End If
        End If

        'if the user entered a name ending with ...Deleted this creates a major problem
        If text.EndsWith("_deleted") Then
            Return "The file name cannot end with _deleted"
        End If

        'make sure not blank entry
        If text = "" Then
            Return "Please enter a file name."
        End If

        'get the path to the reports folder and ensure filename is available
        Dim fileArray() As String = Directory.GetFiles(reportsDir, "*.pdf")

        Dim i As Integer
        For i = 0 To fileArray.Length - 1
            ' Dropping a lowercase ".pdf" lets both "plan.pdf" and "Plan" match an existing
            ' Plan.pdf, compared without case. Only the extension goes, so a separator is still
            ' refused below.
            If text.EndsWith(".pdf") Then
                text = text.Substring(0, text.Length - 4)
            End If
            If Path.GetFileNameWithoutExtension(fileArray(i)).ToLower = text.ToLower Then
                Return "A file with the specified name already exists."
            End If
        Next

        If text.Contains("\") _
            OrElse text.Contains("/") _
            OrElse text.Contains(":") _
            OrElse text.Contains("*") _
            OrElse text.Contains("?") _
            OrElse text.Contains("""") _
            OrElse text.Contains("<") _
            OrElse text.Contains(">") _
            OrElse text.Contains("|") Then
            Return "The file name can't contain the following characters: \ / : * ? "" < > |"
        End If

        If text.Length > 255 Then
            Return "The file name should be up to 255 characters."
        End If

        Return "yes"

    End Function
End Class
