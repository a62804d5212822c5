''' <summary>
''' Shows an error message followed by a fixed note about sending a report, and keeps the exception
''' passed in for later. The first click of the show-full-error button appends a developer section
''' holding the exception's ToString output, or a no-stack-trace line when the exception was
''' Nothing. _bExceptionAdded makes later clicks do nothing, so the details are never appended
''' twice.
''' </summary>
Public Class ErrorDialogForm
    Inherits System.Windows.Forms.Form


    Private _ex As Exception
    Private _bExceptionAdded As Boolean

    Public Sub New(ByVal msg As String, ByVal ex As Exception)
        MyBase.New()
        InitializeComponent()

        Dim strSendRptMsg As String

        strSendRptMsg = "If this problem pursists then please report this problem by clicking the Send Error Report." & vbCrLf & _
        "The error report includes only the information shown, no personal information is included."


        txtMsg.Text = msg
        txtMsg.AppendText(vbCrLf)
        txtMsg.AppendText(strSendRptMsg)

        _ex = ex
        _bExceptionAdded = False
    End Sub


    Private Sub btnShowFullError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFullError.Click
        If Not _bExceptionAdded Then
            _bExceptionAdded = True

            txtMsg.AppendText(vbCrLf)
            txtMsg.AppendText(vbCrLf)
            If Not _ex Is Nothing Then
                txtMsg.AppendText("Developer Stack Trace Error Information")
                txtMsg.AppendText(vbCrLf)
                txtMsg.AppendText("=======================================")
                txtMsg.AppendText(vbCrLf)
                txtMsg.AppendText(_ex.ToString())
            Else
                txtMsg.AppendText("No Stack Trace was produced.")
            End If
        End If

    End Sub

    Private Sub btnSendErrorReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendErrorReport.Click

        MessageBox.Show("Not yet implemented")

    End Sub
End Class
