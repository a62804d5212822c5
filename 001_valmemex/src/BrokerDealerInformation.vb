''' <summary>
''' Class whose Load event handler is empty, so loading runs nothing extra.
''' </summary>
Public Class BrokerDealerInformation

    Private Sub BrokerDealerInformation_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
