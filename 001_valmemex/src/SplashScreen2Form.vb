Imports valmemex.cslib

Public Class SplashScreen2Form
    Private Sub SplashScreen2Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'I really want to log this file all then time. Let's start now
        If My.Settings.DebugEnabled Then
            MyLogger.UseLogfile(My.Settings.DebugFilename)
            MyLogger.SetDebugEnabled(My.Settings.DebugEnabled)
        End If

    End Sub


End Class
