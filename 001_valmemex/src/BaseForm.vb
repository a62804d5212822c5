''' <summary>
''' Hosts the shared window shell whose menu commands (exit, about, options, close document) are
''' routed through Globals.FormManager. The constructor publishes lblAppStatus as Globals.AppStatus
''' and wires the Move and NetResize1 events, which record the window location, size and maximized
''' state into Globals and My.Settings. Colors are reapplied through Globals.ApplyColors on load, on
''' click and on each activation.
''' </summary>
Public Class BaseForm
    Friend _bOkToClose As Boolean
    Friend _colorManager As cslib.ColorManagerUC
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Environment.Exit ends the process at once with code 0, so the FormClosing and FormClosed
        ' handlers below are not raised.
        Environment.Exit(0)
    End Sub

    Private Sub AboutVALMEMEXAppToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutVALMEMEXAppToolStripMenuItem.Click
        Dim about As New AboutBox
        about.ShowDialog()
    End Sub

    Private Sub OptionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem1.Click
        Globals.FormManager.SwitchToOptions()
    End Sub

    Private Sub BaseForm_Move(ByVal sender As Object, ByVal e As System.EventArgs)
        Globals.DefaultScreenLocation = Location
    End Sub

    Private Sub CloseCurrentDocumentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseCurrentDocumentToolStripMenuItem.Click
        If Not Globals.FormManager.IsOnMainForm() Then
            Globals.FormManager.SwitchToMainForm()
        End If
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
        ' Refreshed on every top-level menu click. On the main form there is no document to close
        ' but Options is available; on any other form it is the reverse.
        If Globals.FormManager.IsOnMainForm() Then
            CloseCurrentDocumentToolStripMenuItem.Enabled = False
            OptionsToolStripMenuItem1.Enabled = True
        Else
            CloseCurrentDocumentToolStripMenuItem.Enabled = True
            OptionsToolStripMenuItem1.Enabled = False
        End If
    End Sub

    Sub NetResize1_AfterFormResize()
        ' Size and maximized state are recorded only while Globals.RemeberResizeValues is set.
        If (Globals.RemeberResizeValues) Then
            Globals.DefaultScreenSize = Me.Size
            ' Settings are saved only when the maximized flag actually changes. For example,
            ' resizing while already maximized with IsMaximized True writes nothing.
            If (Me.WindowState = FormWindowState.Maximized And Not My.Settings.IsMaximized) Then
                My.Settings.IsMaximized = True
                My.Settings.Save()
            ElseIf (Me.WindowState <> FormWindowState.Maximized And My.Settings.IsMaximized) Then
                My.Settings.IsMaximized = False
                My.Settings.Save()
            End If
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        Globals.AppStatus = lblAppStatus
        _colorManager = New cslib.ColorManagerUC
        ' Each move overwrites Globals.DefaultScreenLocation with the form's current location.
        AddHandler Me.Move, AddressOf BaseForm_Move
        AddHandler NetResize1.AfterFormResize, AddressOf NetResize1_AfterFormResize
        AddHandler NetResize1.BeforeControlResize, AddressOf NetResize1_BeforeControlResize
        _bOkToClose = True
    End Sub

    Private Sub BaseForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub BaseForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub NetResize1_BeforeControlResize(oControl As System.Windows.Forms.Control, ByRef bCtrlResize As Boolean, ByRef bFontResize As Boolean)
        ' Clearing bCtrlResize by control name stops NetResize1 from resizing the three header
        ' editors. Font resizing and all other controls keep the values passed in.
        If oControl.Name = "headerEditor" Then
            bCtrlResize = False
        ElseIf oControl.Name = "headerEditor2" Then
            bCtrlResize = False
        ElseIf oControl.Name = "headerEditor3" Then
            bCtrlResize = False
        End If
    End Sub

    Private Sub BaseForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Also reapplied on click and activation, so color changes made elsewhere appear when the
        ' user returns to this form.
        Globals.ApplyColors(Me)
    End Sub

    Private Sub BaseForm_Click(sender As System.Object, e As System.EventArgs) Handles MyBase.Click
        Globals.ApplyColors(Me)
    End Sub

    Private Sub BaseForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Globals.ApplyColors(Me)
    End Sub
End Class
