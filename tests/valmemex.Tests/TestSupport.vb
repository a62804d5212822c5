' The tests share My.Settings, Globals and one display, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport

    ''' <summary>
    ''' Runs the action while a timer closes every message box it opens, and returns their texts.
    ''' </summary>
    Public Function CloseMessageBoxesDuring(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            texts.Add(f.Text & ": " & f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
            closer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Starts the program's screens as they are once the licence check has let the user in, with a
    ''' saved, current licence and the documents kept in docPath.
    ''' </summary>
    Public Sub LetInBehindTheLicence(docPath As String, Optional tabsEnabled As Boolean = False)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        valmemex.My.MySettings.Default.Doc_Path = docPath
        AuthVb.AuthHelper.SaveRegistrationInfo(New cslib.Auth.RegistrationInfo With {.EULA_Accepted = True, .FirstName = "Tess", .LastName = "Tester", .Email = "tess@localhost", .BrokerDealer = "BD Inc", .RIA_Name = "RIA LLC"})
        AuthVb.AuthHelper.SaveAuthInfo(New cslib.Auth.AuthInfo("tess@localhost", "") With {.GoodUntilDateTime = Now.AddDays(30), .NextAuthDateTime = Now.AddDays(1), .TabsEnabled = tabsEnabled})
        Globals.ColorManager = New cslib.ColorManagerUC
        Globals.FormManager = New FormManager(New LauncherForm)
    End Sub

    ''' <summary>
    ''' Raises a control's event (OnActivated, OnMouseDown, ...) as the user's action would.
    ''' </summary>
    Public Sub Raise(target As Control, onEvent As String, args As EventArgs)
        target.GetType().GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Lets the form's events run until the condition holds or the time is up.
    ''' </summary>
    Public Function PumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

End Module
