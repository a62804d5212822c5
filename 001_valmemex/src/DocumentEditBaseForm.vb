' Base window for document screens that turns clicks on its tab strip into screen changes through
' Globals.FormManager. A click is first checked against the edit state set by
' PreventMovingToAnotherTab and AllowMovingToAnotherTab; while editing, the move is refused.
' Otherwise the clicked tab is found by hit-testing, ScreenIsClosing runs, CurTabIndex is updated
' and the matching screen is requested. Closing the window quits the whole process unless
' ClosingDocumentFlag is set.
Imports System.Windows.Forms

Public Class DocumentEditBaseForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Enum EditStateEnum
        Displaying
        Editing
    End Enum

    ''' <summary>
    ''' Starts as Displaying, the enum's zero value, so tabs can be changed until
    ''' PreventMovingToAnotherTab is called.
    ''' </summary>
    Private _BaseState As EditStateEnum

    Private Sub TabControl1_MouseClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles TabControl1.MouseClick


        ' By the time this handler runs the click has already changed the selected tab, so the
        ' selection is put back before refusing.
        If _BaseState = EditStateEnum.Editing Then

            'We shouldn't allow changing screens if we are in editmode

            'Force it back to the current index
            TabControl1.SelectedIndex = CurTabIndex

            MessageBox.Show("Sorry, you can't move to another tab until you save or cancel your changes")
            Exit Sub
        End If


        Dim i As Integer
        ' GetTabIndex gives -1 for a click outside every tab header; that still differs from
        ' CurTabIndex, so ScreenIsClosing runs but no branch below matches.
        i = GetTabIndex(e.Location)

        If (i <> CurTabIndex) Then

            'Switching screens, maybe save changes to this screen, or move focus, or ??

            ScreenIsClosing()


            If (i = 0) Then
                CurTabIndex = i
                Globals.FormManager.SwitchToClientInfo(ActiveDocument.Client)
            ElseIf (i = 1) Then
                CurTabIndex = i
                Globals.FormManager.SwitchToIncomeSources()

            ElseIf (i = 2) Then
                CurTabIndex = i
                Globals.FormManager.SwitchToIFAAccount()
            ElseIf (i = 3) Then
                ' Tab 3 is only entered when the client's date of birth is set; otherwise the
                ' selection is reverted and CurTabIndex is left unchanged.
                If HaveAllDataNeededForIncomeForLife() = True Then
                    CurTabIndex = i
                    Globals.FormManager.SwitchToIncomeForLife()
                Else
                    TabControl1.SelectedIndex = CurTabIndex

                    Dim msg As String
                    msg = "Sorry but you haven't entered all of the data needed by the Income for Life Report" & vbCrLf & _
                        "Please make sure the following information has been entered:" & vbCrLf & _
                        "Client Screen: " & vbCrLf & _
                        "(1) You must enter the Clients Date of Birth, and " & vbCrLf & _
                        "(2) Retirement Age"

                    MessageBox.Show(msg, "Unable to Move to Another Screen")
                End If


            End If
        End If

    End Sub

    Private Function HaveAllDataNeededForIncomeForLife() As Boolean
        Dim bOK As Boolean = False

        If ActiveDocument.Client.ClientInfo.DOB IsNot Nothing Then
            bOK = True
        End If

        Return bOK
    End Function

    ''' <summary>
    ''' Tests each header rectangle in turn and keeps the last match, so a point inside tab 2's
    ''' rectangle gives 2.
    ''' </summary>
    Private Function GetTabIndex(ByVal pt As Point) As Integer
        Dim index As Integer
        Dim i As Integer

        index = -1
        For i = 0 To TabControl1.TabCount - 1
            If TabControl1.GetTabRect(i).Contains(pt) Then
                index = i
            End If
        Next
        Return index
    End Function

    ''' <summary>
    ''' Environment.Exit ends the process at once, so any close not flagged by ClosingDocumentFlag
    ''' shuts down the application.
    ''' </summary>
    Private Sub DocumentEditBaseForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not ClosingDocumentFlag Then
            MessageBox.Show("Shutting down application.  Please use File | Close Current Document to remain in the application.")
            Environment.Exit(0)
        End If
    End Sub

    Public Sub PreventMovingToAnotherTab()
        _BaseState = EditStateEnum.Editing
    End Sub

    Public Sub AllowMovingToAnotherTab()
        _BaseState = EditStateEnum.Displaying
    End Sub

    ''' <summary>
    ''' Empty hook that runs before each tab switch, so inheriting forms can act on leaving a
    ''' screen.
    ''' </summary>
    Public Overridable Sub ScreenIsClosing()

    End Sub

    Public Sub SetFormTitle(ByVal title As String)
        Me.Text = title
    End Sub

  
End Class
