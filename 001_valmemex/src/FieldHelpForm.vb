''' <summary>
''' Displays the help text passed to its constructor in a text box and closes when its close button
''' is clicked.
''' </summary>
Public Class FieldHelpForm


    Public Sub New(ByVal helpString As String)
        MyBase.New()

        InitializeComponent()

        txtHelpString.Text = helpString

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub


End Class
