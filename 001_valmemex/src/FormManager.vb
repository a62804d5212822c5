' Switches the application between its forms so that one is on screen at a time, alongside a
' module that holds state shared across the program. FormManager creates each secondary form on
' first request, keeps it in a field and reuses it. Every switch goes through
' hideCurrentFormThenShow, which places the form from saved settings, and which shows the licence
' form instead while its validation has failed. Forms are built with RemeberResizeValues off, and
' SetScreenLocAndSize turns it back on. Globals holds the FormManager instance, the active
' document, limits, install-relative paths and colour helpers.
Option Explicit On
Public Class FormManager
    Private _mainForm As MainForm
    ''' <summary>
    ''' This is the form last shown through this class; the launcher is current until the first
    ''' switch.
    ''' </summary>
    Private _currentForm As Form
    Private _tabControl As TabControl
    Private _launcherForm As LauncherForm
    Private _optionsForm As OptionsForm
    Private _clientForm As ClientInfoForm
    Private _incomeSourcesForm As IncomeSourcesForm
    Private _IFAAccountForm As IncomeFromAssetsForm
    Private _incomeForLife As IncomeForLifeForm
    Private _BrokerDealerDisclosureForm As BrokerDealerDisclosureForm
    Private _VerifyingLicenceForm As VerifyingLicenceForm
    Private _ChangingTabs As Boolean
    ''' <summary>
    ''' Sizes the launcher from the saved LastSize and also maximizes it when IsMaximized is set,
    ''' with RemeberResizeValues off meanwhile. It then builds the main form without showing it and
    ''' hides the launcher, which stays current until the first switch.
    ''' </summary>
    Public Sub New(ByRef aForm As LauncherForm)
        RemeberResizeValues = False
        _currentForm = aForm
        _launcherForm = aForm
        If My.Settings.IsMaximized Then
            _currentForm.Size = My.Settings.LastSize
            _currentForm.WindowState = FormWindowState.Maximized
        Else
            _currentForm.Size = My.Settings.LastSize
        End If
        RemeberResizeValues = True

        _mainForm = New MainForm

        'now that main form is loaded, set default state as you like.
        _currentForm.Hide()
    End Sub
    Public ReadOnly Property MainForm() As MainForm
        Get
            Return _mainForm
        End Get
    End Property
    Public Property ChangingTabs() As Boolean
        Get
            Return _ChangingTabs
        End Get
        Set(ByVal value As Boolean)
            _ChangingTabs = value
        End Set
    End Property

    ' This routine is called whenever you want to switch forms - it allow you to make a decision that
    ' controls which form you want to show based on some other business rule. 
    Private Sub hideCurrentFormThenShow(ByRef NextForm As Form)
        ' Some forms are "Locked", meaning you can not move off of them until the user "Fixes" them
        ' The VerifyingLicenceForm is a good example of this - you can not move off of this form until the 
        ' user enter a valid license code.
        If _VerifyingLicenceForm IsNot Nothing AndAlso Not NextForm.Equals(_VerifyingLicenceForm) AndAlso _VerifyingLicenceForm.ValidationFailed Then
            ' If you get here, you failed to validate, so force the user back to the _VerifyingLicenceForm
            SetScreenLocAndSize(_VerifyingLicenceForm)
            ' The next form is shown before the current one is hidden, so a window stays on screen
            ' during the switch. When the licence form is already current, it is not hidden.
            _VerifyingLicenceForm.Show()
            If Not _currentForm.Equals(_VerifyingLicenceForm) Then _currentForm.Hide()
            _currentForm = _VerifyingLicenceForm
        Else
            ' If you get here, then continue as originally requested to NextForm
            SetScreenLocAndSize(NextForm)
            NextForm.Show()
            _currentForm.Hide()
            _currentForm = NextForm
        End If

    End Sub

    Public Sub RegisterTabControl(ByVal TabControl As System.Windows.Forms.TabControl)
        _tabControl = TabControl
    End Sub

    ''' <summary>
    ''' Like the other SwitchTo methods, this builds a form only when its field is Nothing.
    ''' RemeberResizeValues is switched off before construction, and SetScreenLocAndSize, which
    ''' hideCurrentFormThenShow also calls on every switch, turns it back on.
    ''' </summary>
    Public Sub SwitchToOptions()
        If _optionsForm Is Nothing Then
            RemeberResizeValues = False
            _optionsForm = New OptionsForm
            SetScreenLocAndSize(_optionsForm)
        End If
        hideCurrentFormThenShow(_optionsForm)
    End Sub

    ''' <summary>
    ''' Shows the main form first, then closes the six secondary forms and sets each field to
    ''' Nothing, so the next switch creates a new instance. ClosingDocumentFlag is True only while
    ''' these closes run. The main and licence forms are kept. If licence validation has failed, the
    ''' licence form is shown instead, but the closing still happens.
    ''' </summary>
    Public Sub SwitchToMainForm()
        hideCurrentFormThenShow(_mainForm)
        CurTabIndex = 0
        ClosingDocumentFlag = True
        If _clientForm IsNot Nothing Then
            _clientForm.Close()
            _clientForm = Nothing
        End If
        If _incomeSourcesForm IsNot Nothing Then
            _incomeSourcesForm.Close()
            _incomeSourcesForm = Nothing
        End If
        If _IFAAccountForm IsNot Nothing Then
            _IFAAccountForm.Close()
            _IFAAccountForm = Nothing
        End If
        If _incomeForLife IsNot Nothing Then
            _incomeForLife.Close()
            _incomeForLife = Nothing
        End If
        If _BrokerDealerDisclosureForm IsNot Nothing Then
            _BrokerDealerDisclosureForm.Close()
            _BrokerDealerDisclosureForm = Nothing
        End If
        If _optionsForm IsNot Nothing Then
            _optionsForm.Close()
            _optionsForm = Nothing
        End If
        ClosingDocumentFlag = False
    End Sub

    Public Sub SwitchToClientInfo(ByVal TheClientInfo As valmemex.Entities.Client)
        If _clientForm Is Nothing Then
            RemeberResizeValues = False
            ' A new form receives the client through its constructor and a reused one through its
            ' Client property, so both paths show the given client.
            _clientForm = New ClientInfoForm(TheClientInfo)
            SetScreenLocAndSize(_clientForm)
        Else
            _clientForm.Client = TheClientInfo
        End If
        hideCurrentFormThenShow(_clientForm)
    End Sub

    Public Sub SwitchToIncomeSources()
        If _incomeSourcesForm Is Nothing Then
            RemeberResizeValues = False
            _incomeSourcesForm = New IncomeSourcesForm()
            SetScreenLocAndSize(_incomeSourcesForm)
        End If

        hideCurrentFormThenShow(_incomeSourcesForm)
    End Sub

    Public Sub SwitchToIFAAccount()
        If _IFAAccountForm Is Nothing Then
            RemeberResizeValues = False
            _IFAAccountForm = New IncomeFromAssetsForm
            SetScreenLocAndSize(_IFAAccountForm)
        Else
            ' Only a reused form is reloaded; a new one is shown as constructed.
            _IFAAccountForm.ReloadForm()
        End If
        hideCurrentFormThenShow(_IFAAccountForm)
    End Sub

    Public Sub SwitchToIncomeForLife()
        If _incomeForLife Is Nothing Then
            RemeberResizeValues = False
            _incomeForLife = New IncomeForLifeForm
            SetScreenLocAndSize(_incomeForLife)
        End If
        ' ChangeDocument runs on both new and reused forms before they are shown.
        _incomeForLife.ChangeDocument()
        hideCurrentFormThenShow(_incomeForLife)
    End Sub
    Public Sub SwitchToBrokerDealerDisclosureForm()
        If _BrokerDealerDisclosureForm Is Nothing Then
            RemeberResizeValues = False
            _BrokerDealerDisclosureForm = New BrokerDealerDisclosureForm
            SetScreenLocAndSize(_BrokerDealerDisclosureForm)
        End If
        hideCurrentFormThenShow(_BrokerDealerDisclosureForm)
    End Sub

    ''' <summary>
    ''' No return type is declared, so the Boolean comes back as Object; TypeOf also counts forms
    ''' derived from MainForm.
    ''' </summary>
    Public Function IsOnMainForm()
        Dim retVal As Boolean = False
        If TypeOf (_currentForm) Is MainForm Then
            retVal = True
        End If
        Return retVal
    End Function

    Public Sub SetScreenLocAndSize(ByVal TheForm As System.Windows.Forms.Form)
        ' A manual start position is needed for the Location below to be honoured when the form is
        ' first shown.
        TheForm.StartPosition = FormStartPosition.Manual
        TheForm.Location = DefaultScreenLocation
        TheForm.Size = My.Settings.LastSize
        ' The form is maximized when the setting says so, but a form that is already maximized is
        ' not restored otherwise.
        If My.Settings.IsMaximized Then
            TheForm.WindowState = FormWindowState.Maximized
        End If
        ' Turns resize tracking back on after the callers switched it off to construct the form.
        RemeberResizeValues = True
    End Sub
    ''' <summary>
    ''' Builds the licence form hidden, starts its validation and goes to the main form. If
    ''' ValidationFailed is already True when SwitchToMainForm switches, the licence form appears
    ''' instead.
    ''' </summary>
    Public Sub StartVerifyingLicenceInBackground()
        If _VerifyingLicenceForm Is Nothing Then
            RemeberResizeValues = False
            _VerifyingLicenceForm = New VerifyingLicenceForm
            SetScreenLocAndSize(_VerifyingLicenceForm)
            _VerifyingLicenceForm.Hide()
        End If
        _VerifyingLicenceForm.StartValidation()
        SwitchToMainForm()
    End Sub
    Public Sub SwitchToVerifyingLicenceForm()
        If _VerifyingLicenceForm Is Nothing Then
            RemeberResizeValues = False
            _VerifyingLicenceForm = New VerifyingLicenceForm
            SetScreenLocAndSize(_VerifyingLicenceForm)
        End If
        ' NextForm is the licence form itself, so the lock check in hideCurrentFormThenShow never
        ' redirects this call.
        hideCurrentFormThenShow(_VerifyingLicenceForm)
    End Sub
    Public Sub ExitApp()
        ' Closes the launcher passed to the constructor, whichever form is current.
        _launcherForm.Close()
    End Sub
End Class

Module Globals

    Public FormManager As FormManager   ' Be specific and fully qualify this name

    Private _ActiveDoc As valmemex.Entities.DocWithChoices
    ''' <summary>
    ''' GetClientNameAsFilename and GetClientsDataDir read the client from this document, so it must
    ''' be set before they are called.
    ''' </summary>
    Property ActiveDocument() As valmemex.Entities.DocWithChoices
        Get
            Return _ActiveDoc
        End Get
        Set(ByVal value As valmemex.Entities.DocWithChoices)
            _ActiveDoc = value
        End Set
    End Property

    Public ActiveChoice As Choice

    ' Read with Date.Parse in the current culture, so written in ISO form that every culture parses.
    Public Const MIN_DATE_ALLOWED As String = "1900-01-01"
    Public Const MAX_DATE_ALLOWED As String = "2099-12-31"

    ''' <summary>
    ''' Reads and writes My.Settings directly on each access; the setter does not call Save.
    ''' </summary>
    Public Property MAX_YEARS As Integer
        Get
            Return My.Settings.Max_Years_To_Report
        End Get
        Set(ByVal value As Integer)
            My.Settings.Max_Years_To_Report = value
        End Set
    End Property

    Public DefaultScreenLocation As Point
    Public AppStatusStrip As StatusStrip
    Public AppStatus As Label
    Public DB_VERSION As Integer  'needs to match the Data Base version expected in our App
    Public XML_VERSION As Integer '                      version expected in our Automation files

    ''' <summary>
    ''' Both colours are looked up under the same ErrorBackground key on each access, so
    ''' ColorManager must be assigned first.
    ''' </summary>
    Public ReadOnly Property ERROR_BG_COLOR As Color
        Get
            Return ColorManager.GetBgColor("ErrorBackground")
        End Get
    End Property
    Public ReadOnly Property ERROR_FG_COLOR As Color
        Get
            Return ColorManager.GetFgColor("ErrorBackground")
        End Get
    End Property

    Private _DefaultScreenSize As Size
    ''' <summary>
    ''' A size of exactly 1024 by 768 is ignored, leaving both the field and LastSize as they were.
    ''' Any other size, such as 1024 by 700, is stored and saved to settings at once.
    ''' </summary>
    Public Property DefaultScreenSize As Size
        Get
            Return _DefaultScreenSize
        End Get
        Set(ByVal value As Size)
            ' I think I could add some logic to resize cards in Thumbnails window
            ' and for now just hard code at 1024 x 768 until you figure out how to do this smaller
            ' New Settings causes a resize event which does some bad stuff to the startup
            If value.Width = 1024 And value.Height = 768 Then
            Else
                _DefaultScreenSize = value
                My.Settings.LastSize = value
                My.Settings.Save()
            End If
        End Set
    End Property
    Private _RemeberResizeValues As Boolean
    Public Property RemeberResizeValues As Boolean
        Get
            Return _RemeberResizeValues
        End Get
        Set(ByVal value As Boolean)
            _RemeberResizeValues = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the process is the IDE itself or its .vshost hosting process, judged only
    ''' by the process name.
    ''' </summary>
    Public Function IsRunningInVisualStudio() As Boolean
        Dim processName As String = Process.GetCurrentProcess().ProcessName
        Return (processName = "devenv") Or processName.Contains(".vshost")
    End Function

    ''' <summary>
    ''' Builds the path by concatenation and does not check that the file exists, unlike the
    ''' template getters below.
    ''' </summary>
    Public Function GetRetireNowLogoPath() As String
        Dim installDir As String = MySettings.InstallDir
        Dim fullpath As String = installDir & "\Images\" & My.Settings.IncomeForLifeReportLogoFilename
        Return fullpath
    End Function

    Public Function GetClientsDataDir() As String
        ' Throws if ActiveDocument is Nothing, since the folder name comes from the active
        ' client's full name.
        Return IO.Path.Combine(MySettings.CurrentDocPath, GetClientNameAsFilename)
    End Function

    Public Function GetClientNameAsFilename() As String
        Dim aName As String = valmemex.Globals.ActiveDocument.Client.ClientInfo.FullName
        Return GUIUtil.ClientNameToFilename(aName)
    End Function
    Private _CurTabIndex As Integer
    Public Property CurTabIndex() As Integer
        Get
            Return _CurTabIndex
        End Get
        Set(ByVal value As Integer)
            _CurTabIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the four limits below starts at 100 and changes only by assignment; no range is
    ''' checked here.
    ''' </summary>
    Private _MaxBonusPct100 As Double = 100
    Public Property MaxBonusPct100() As Double
        Get
            Return _MaxBonusPct100
        End Get
        Set(ByVal value As Double)
            _MaxBonusPct100 = value
        End Set
    End Property
    Private _MaxPayoutPct100 As Double = 100
    Public Property MaxPayoutPct100() As Double
        Get
            Return _MaxPayoutPct100
        End Get
        Set(ByVal value As Double)
            _MaxPayoutPct100 = value
        End Set
    End Property
    Private _MaxCOLAPct100 As Double = 100
    Public Property MaxCOLAPct100() As Double
        Get
            Return _MaxCOLAPct100
        End Get
        Set(ByVal value As Double)
            _MaxCOLAPct100 = value
        End Set
    End Property
    Private _MaxRollupPct100 As Double = 100
    Public Property MaxRollupPct100() As Double
        Get
            Return _MaxRollupPct100
        End Get
        Set(ByVal value As Double)
            _MaxRollupPct100 = value
        End Set
    End Property

    ''' <summary>
    ''' Untyped, so it holds Object; SwitchToMainForm sets it True while closing forms and False
    ''' afterwards.
    ''' </summary>
    Private _ClosingDocumentFlag
    Public Property ClosingDocumentFlag() As Object
        Get
            Return _ClosingDocumentFlag
        End Get
        Set(ByVal value As Object)
            _ClosingDocumentFlag = value
        End Set
    End Property
    Private _SoftwareExpiredFlag
    Public Property SoftwareExpiredFlag() As Object
        Get
            Return _SoftwareExpiredFlag
        End Get
        Set(ByVal value As Object)
            _SoftwareExpiredFlag = value
        End Set
    End Property

    Public Function GetVersionFormattedForUser() As String
        ' Comes from settings, not from the assembly metadata that GetAssemblyVersion reads, so
        ' the two can differ.
        Return My.Settings.SoftwareVersion
    End Function

    Public Function GetAssemblyVersion() As String
        Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Function

    ' Returns gridLayout.xml file in Resource folder
    Public Function GetGridTemplate() As String
        Dim installDir As String = MySettings.InstallDir
        Dim fullpath As String = installDir & "\Resources\gridLayout.xml"
        ' Throws instead of returning a path to a missing file; the report template getter below
        ' does the same.
        If Not IO.File.Exists(fullpath) Then
            Throw New Exception("Missing gridTemplate.  Expected at [" & fullpath & "]")
        End If
        Return fullpath
    End Function

    Public Function GetIncomeForLifeReportTemplate() As String
        Dim installDir As String = MySettings.InstallDir
        Dim fullpath As String = installDir & "\Reports\" & My.Settings.IncomeForLifeTemplate
        If Not System.IO.File.Exists(fullpath) Then
            Throw New Exception("Missing Income for Life Template.  Expected at [" & fullpath & "]")
        End If
        Return fullpath
    End Function
    Public Function GetEulaFilePath() As String
        Dim installDir As String = MySettings.InstallDir
        Dim fullpath As String = installDir & "\Docs\" & My.Settings.EulaFilename
        Return fullpath
    End Function

    Public Sub SetAppStatus(ByVal val As String)
        ' AppStatus must be assigned before this is called.
        AppStatus.Text = val
    End Sub

    Public Function MyNow() As Date
        MyNow = Now
    End Function


    Public ColorManager As cslib.ColorManagerUC
    ''' <summary>
    ''' Reloads the style file from CurrentAppColorsPath on every call before applying it to
    ''' Control. Any exception, such as a missing file or an unset ColorManager, is swallowed, so
    ''' the caller never sees a failure.
    ''' </summary>
    Public Sub ApplyColors(ByVal Control As Control)
        Try
            Dim AppColorsPath As String = MySettings.CurrentAppColorsPath
            ColorManager.LoadStyleFromFile(AppColorsPath)
            ColorManager.ApplyStyles(Control)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Works like ApplyColors, but the caller supplies the style file path.
    ''' </summary>
    Public Sub ApplyColorsFromPath(ByVal Control As Control, ByVal AppColorsPath As String)
        Try
            ColorManager.LoadStyleFromFile(AppColorsPath)
            ColorManager.ApplyStyles(Control)
        Catch ex As Exception
        End Try
    End Sub
End Module
