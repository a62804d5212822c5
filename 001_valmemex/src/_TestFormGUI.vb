' Exercises a YearsDeferredCbo control by hand. Set reassigns its text and attaches an error
' provider and colour. Get prints the text, plus the year values when the control reports itself
' valid.
Option Explicit On
Public Class _TestFormGUI

    Private tnow As Date
    Private Sub btnSet_Click(sender As System.Object, e As System.EventArgs) Handles btnSet.Click
        YearsDeferredCbo1.Text = YearsDeferredCbo1.Text
        YearsDeferredCbo1.ErrorProvider = ErrorProvider1
        YearsDeferredCbo1.ErrorColor = Color.LightPink
    End Sub

    Private Sub btnGet_Click(sender As System.Object, e As System.EventArgs) Handles btnGet.Click
        txtValue.Clear()
        txtValue.AppendText("Text=" & YearsDeferredCbo1.Text & vbCrLf)
        ' Year and NumYearsDeferred are read only when isValid is True.
        If YearsDeferredCbo1.isValid Then
            txtValue.AppendText("Year=" & CStr(YearsDeferredCbo1.Year) & vbCrLf)
            txtValue.AppendText("Year=" & CStr(YearsDeferredCbo1.NumYearsDeferred) & vbCrLf)
        Else
            txtValue.AppendText("Year and NumYearsDeferred are not available (current selection is not valid)" & vbCrLf)
        End If
    End Sub
End Class
