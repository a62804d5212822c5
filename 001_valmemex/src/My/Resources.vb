' Stores the application's user and application settings and derives from them the folders and
' files the program works with. The nested settings class keeps one synchronized shared instance,
' reached through Default and the My.Settings module property. The first access to that instance
' hooks application shutdown so pending changes can be saved then. The root-level class has only
' shared properties. They combine stored values with the user's Personal folder, the executable's
' location and the configuration file's location to build full paths. Several getters fall back to
' built-in defaults, and all but one of its setters that store a value write through to disk at
' once.
Imports System.Reflection
Imports System.IO

Namespace My
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Becomes True once the shutdown save handler is attached. Default checks it both before and
    ''' inside the lock, so the handler is added only once even when several threads read Default at
    ''' the same moment.
    ''' </summary>
    Private Shared addedHandler As Boolean

    ''' <summary>
    ''' The single shared instance, wrapped by Synchronized so that reads and writes of setting
    ''' values from several threads are serialized. It is built when the class is first used, before
    ''' any handler is attached.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

    ''' <summary>
    ''' Lock target for the one-time handler registration. It is private, so no outside code can
    ''' take the same lock.
    ''' </summary>
    Private Shared addedHandlerLockObject As New Object

    ''' <summary>
    ''' Runs at application shutdown once Default has registered it, and writes settings only when
    ''' the application's SaveMySettingsOnExit flag is on. With that flag off, a change that was
    ''' never explicitly saved is lost at exit.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Mono writes a setting still at its default as a blank value, which the next start reads back;
    ''' storing each value before the save keeps the defaults.
    ''' </summary>
    Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
        For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
            Me(p.Name) = Me(p.Name)
        Next
    End Sub

    ''' <summary>
    ''' Every path to the settings, My.Settings included, passes through this getter, so the first
    ''' read is what attaches the shutdown handler. The unlocked check lets later reads skip the
    ''' lock.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            If Not addedHandler Then
                SyncLock addedHandlerLockObject
                    If Not addedHandler Then
                        AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                        addedHandler = True
                    End If
                End SyncLock
            End If
            Return defaultInstance
        End Get
    End Property

    ''' <summary>
    ''' The default text "(default)" is a marker, not a folder. CurrentDocPath recognizes it after
    ''' trimming and builds the document folder path itself.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("(default)")> _
    Public Property Doc_Path() As String
        Get
            Return CType(Me("Doc_Path"), String)
        End Get
        Set(ByVal value As String)
            Me("Doc_Path") = value
        End Set
    End Property

    ''' <summary>
    ''' Used only while Doc_Path still holds the "(default)" marker. Assigning CurrentDocPath clears
    ''' it.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("RetireNow")> _
    Public Property Doc_SubDir() As String
        Get
            Return CType(Me("Doc_SubDir"), String)
        End Get
        Set(ByVal value As String)
            Me("Doc_SubDir") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute(".rns")> _
    Public Property Doc_Ext() As String
        Get
            Return CType(Me("Doc_Ext"), String)
        End Get
        Set(ByVal value As String)
            Me("Doc_Ext") = value
        End Set
    End Property

    ''' <summary>
    ''' A bare file name. SqliteDbFilename and SqliteMigratedDbFilename join it to the fixed default
    ''' document folder and to its migrated subfolder, never to CurrentDocPath.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("RetireNowDb.s3db")> _
    Public Property SQLiteDbName() As String
        Get
            Return CType(Me("SQLiteDbName"), String)
        End Get
        Set(ByVal value As String)
            Me("SQLiteDbName") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("IncomeForLifeTemplate.html")> _
    Public Property IncomeForLifeTemplate() As String
        Get
            Return CType(Me("IncomeForLifeTemplate"), String)
        End Get
        Set(ByVal value As String)
            Me("IncomeForLifeTemplate") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("IncomeForLifeReportLogo.jpg")> _
    Public Property IncomeForLifeReportLogoFilename() As String
        Get
            Return CType(Me("IncomeForLifeReportLogoFilename"), String)
        End Get
        Set(ByVal value As String)
            Me("IncomeForLifeReportLogoFilename") = value
        End Set
    End Property

    ''' <summary>
    ''' The default text "1280, 1024" is turned into a Size by the settings type conversion when the
    ''' value is first read.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1280, 1024")> _
    Public Property LastSize() As Size
        Get
            Return CType(Me("LastSize"), Size)
        End Get
        Set(ByVal value As Size)
            Me("LastSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property IsMaximized() As Boolean
        Get
            Return CType(Me("IsMaximized"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("IsMaximized") = value
        End Set
    End Property


    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("30")> _
    Public Property Max_Years_To_Report() As Integer
        Get
            Return CType(Me("Max_Years_To_Report"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("Max_Years_To_Report") = value
        End Set
    End Property

    ''' <summary>
    ''' Application-scoped, so it has no setter and Save does not write it. It can change only
    ''' through the application configuration file.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("3.6.0")> _
    Public ReadOnly Property SoftwareVersion() As String
        Get
            Return CType(Me("SoftwareVersion"), String)
        End Get
    End Property


    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Retire Now License Agreement.rtf")> _
    Public Property EulaFilename() As String
        Get
            Return CType(Me("EulaFilename"), String)
        End Get
        Set(ByVal value As String)
            Me("EulaFilename") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property AuthInfo() As String
        Get
            Return CType(Me("AuthInfo"), String)
        End Get
        Set(ByVal value As String)
            Me("AuthInfo") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property RegistrationInfo() As String
        Get
            Return CType(Me("RegistrationInfo"), String)
        End Get
        Set(ByVal value As String)
            Me("RegistrationInfo") = value
        End Set
    End Property

    ''' <summary>
    ''' Also application-scoped, so it is read-only at run time.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("5")> _
    Public ReadOnly Property MaxFailedAttemptsSinceLastAuth() As Integer
        Get
            Return CType(Me("MaxFailedAttemptsSinceLastAuth"), Integer)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://www.registration.example/register")> _
    Public ReadOnly Property MikesRegistrationUrl() As String
        Get
            Return CType(Me("MikesRegistrationUrl"), String)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property MigratedToV3() As Boolean
        Get
            Return CType(Me("MigratedToV3"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("MigratedToV3") = value
        End Set
    End Property
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute(".rnsx")> _
    Public Property Docx_ext() As String
        Get
            Return CType(Me("Docx_ext"), String)
        End Get
        Set(ByVal value As String)
            Me("Docx_ext") = value
        End Set
    End Property

    ''' <summary>
    ''' The default "Default" is looked up as a file by CurrentReportFormatTemplate. When no such
    ''' file is found, the built-in report format under the install folder is used instead.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Default")> _
    Public Property CurrentReportFormat() As String
        Get
            Return CType(Me("CurrentReportFormat"), String)
        End Get
        Set(ByVal value As String)
            Me("CurrentReportFormat") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("5")> _
    Public Property NumTimesToShowReadOnlyWarning() As Integer
        Get
            Return CType(Me("NumTimesToShowReadOnlyWarning"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("NumTimesToShowReadOnlyWarning") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property DisplayReadOnlyTabCheckbox() As Boolean
        Get
            Return CType(Me("DisplayReadOnlyTabCheckbox"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("DisplayReadOnlyTabCheckbox") = value
        End Set
    End Property

    ''' <summary>
    ''' Empty by default. The first read through the root-level CurrentAppColorsPath replaces the
    ''' empty value with the installed default colors file and saves it.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
     Public Property CurrentAppColorsPath() As String
        Get
            Return CType(Me("CurrentAppColorsPath"), String)
        End Get
        Set(ByVal value As String)
            Me("CurrentAppColorsPath") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
     Public Property SaveSwitchesToNewTab() As Boolean
        Get
            Return CType(Me("SaveSwitchesToNewTab"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("SaveSwitchesToNewTab") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("10")> _
    Public Property DisplayReadOnlyWarningForSec() As Integer
        Get
            Return CType(Me("DisplayReadOnlyWarningForSec"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("DisplayReadOnlyWarningForSec") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property DebugEnabled() As Boolean
        Get
            Return CType(Me("DebugEnabled"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("DebugEnabled") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("c:\temp\RetireNow.log")> _
    Public Property DebugFilename() As String
        Get
            Return CType(Me("DebugFilename"), String)
        End Get
        Set(ByVal value As String)
            Me("DebugFilename") = value
        End Set
    End Property
End Class

''' <summary>
''' Backs the My.Settings shortcut. HideModuleName lets callers write My.Settings without naming
''' this module.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module MySettingsProperty

    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property Settings() As Global.valmemex.My.MySettings
        Get
            Return Global.valmemex.My.MySettings.Default
        End Get
    End Property
End Module
End Namespace
''' <summary>
''' Path and preference helpers built on My.Settings. Every member is shared, so the class holds no
''' instance state. Properties whose value is always derived throw when assigned, so a caller cannot
''' believe it changed a stored value.
''' </summary>
Public Class MySettings
    ''' <summary>
    ''' ReadOnly Property InstallDir. 
    ''' </summary>
    ''' <value>Returns the InstallDir</value>
    ''' <returns>String</returns>
    ''' <remarks>We don't allow you to set the Property</remarks>
    Public Shared Property InstallDir() As String
        Get
            ' CodeBase is a file URI, so the directory part taken from it still carries the file:
            ' scheme prefix that the next lines strip.
            Dim myInstallDir As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetName().CodeBase)

            ' Example: "file:\C:\App\bin" loses six characters and becomes "C:\App\bin". A prefix
            ' without the backslash loses five.
            If myInstallDir.StartsWith("file:\") Then
                myInstallDir = myInstallDir.Substring(6)
            ElseIf myInstallDir.StartsWith("file:") Then
                myInstallDir = myInstallDir.Substring(5)
            End If

            Dim retInstallDir As String

            ' From a development build folder the result is four levels above the assembly folder.
            ' For example, "C:\work\proj\src\GUI\bin\Debug" goes to its parent
            ' "C:\work\proj\src\GUI\bin", and the three ".." steps then give "C:\work\proj".
            If myInstallDir.Contains("GUI\bin\Debug") Then
                retInstallDir = Path.GetDirectoryName(myInstallDir)
                retInstallDir = Path.GetFullPath(retInstallDir + "\..\..\..")
            ElseIf Globals.IsRunningInVisualStudio Then
                retInstallDir = Path.GetDirectoryName(myInstallDir)
                retInstallDir = Path.GetFullPath(retInstallDir + "\..\..\..")
            Else
                ' An installed copy uses the executable's own folder unchanged.
                retInstallDir = myInstallDir
            End If
            Return retInstallDir
        End Get
        Set(value As String)
            ' Throws because the value is always computed and there is nothing stored to assign.
            Throw New Exception("You can't set the install dir")
        End Set
    End Property

    ''' <summary>
    ''' readonly Property DefaultDocPath. 
    ''' It should not include a trialing backslash "\" because
    ''' it is computed against the Path.Combine function
    ''' </summary>
    ''' <value>The Default Users Document path</value>
    ''' <returns>Returns the Default Users Document path</returns>
    ''' <remarks>We do not allow you to set the property</remarks>
    Public Shared Property DefaultDocPath() As String
        Get
            ' A fixed location under the user's Personal folder that ignores the Doc_Path setting.
            ' Files placed here, such as the database, do not move when the user chooses another
            ' document folder.
            Dim sBase As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Return Path.Combine(sBase, "RetireNow")
        End Get
        Set(value As String)
            Throw New Exception("ERROR: You can't set the DefaultDocPath property")
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly Property UserSettingsPath Returns the path
    ''' of the users settings files.
    ''' This path has no trailing backslash "\"
    ''' </summary>
    ''' <value>returns the path of the users settings files</value>
    ''' <returns>returns a string with no trailing backslashes</returns>
    ''' <remarks>we do not allow you to set this property</remarks>
    Public Shared ReadOnly Property UserSettingsPath() As String
        Get
            ' ConfigurationFile is the full name of the application domain's configuration file,
            ' and only its folder is returned. PersonalReportFormatTemplate uses that folder as
            ' its base.
            Dim settingsFilename As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            Return Path.GetDirectoryName(settingsFilename)
        End Get
    End Property

    Public Shared Property CurrentDocPath() As String
        Get
            Dim retCurrentDocPath As String
            ' Example: Doc_Path "(default)" with Doc_SubDir "Plans" gives "<Personal
            ' folder>\Plans", and an empty subdirectory gives the Personal folder itself. Any
            ' other Doc_Path, such as "%USERPROFILE%\Plans", is returned with its environment
            ' variables expanded.
            Dim mySetting As String = My.Settings.Doc_Path

            If mySetting.Trim = "(default)" Then
                mySetting = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                mySetting = Environment.ExpandEnvironmentVariables(mySetting)
                Dim mysubdir = My.Settings.Doc_SubDir
                If mysubdir.Trim.Length > 0 Then
                    retCurrentDocPath = mySetting & "\" & mysubdir
                Else
                    retCurrentDocPath = mySetting
                End If
            Else
                retCurrentDocPath = Environment.ExpandEnvironmentVariables(mySetting)
            End If

            Return retCurrentDocPath
        End Get
        Set(ByVal value As String)
            ' Storing a real path replaces the marker, so the subdirectory would no longer be read
            ' anyway. Clearing it means a later switch back to "(default)" yields the bare
            ' Personal folder instead of an old subfolder. The change is saved at once.
            My.Settings.Doc_Path = value
            My.Settings.Doc_SubDir = ""
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property Doc_Ext() As String
        Get
            Return My.Settings.Doc_Ext
        End Get
        Set(ByVal value As String)
            My.Settings.Doc_Ext = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property Docx_Ext() As String
        Get
            Return My.Settings.Docx_ext
        End Get
        Set(ByVal value As String)
            My.Settings.Docx_ext = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Get the SqliteDbFilename
    ''' </summary>
    ''' <remarks>We
    ''' don't allow anyone to change this setting</remarks>
    Public Shared Property SqliteDbFilename() As String
        Get
            ' Example: "<default document folder>\<SQLiteDbName>". The result stays the same when
            ' CurrentDocPath changes.
            Return Path.Combine(DefaultDocPath, My.Settings.SQLiteDbName)
        End Get
        Set(value As String)
            Throw New Exception("Illegal setting property SqliteDbFilename")
        End Set
    End Property

    Public Shared Property MigratedResultsDir() As String
        Get
            ' DefaultDocPath ends without a backslash, so appending "\zzMigrated" yields a
            ' subfolder of it.
            Return MySettings.DefaultDocPath & "\zzMigrated"
        End Get
        Set(value As String)
            Throw New Exception("Unable to set property MigratedResultsDir")
        End Set
    End Property

    Public Shared Property SqliteMigratedDbFilename() As String
        Get
            ' Uses the same database file name as SqliteDbFilename, but inside the migrated
            ' folder, so the two files can sit side by side.
            Return IO.Path.Combine(MigratedResultsDir, My.Settings.SQLiteDbName)
        End Get
        Set(value As String)
            Throw New Exception("Unable to set property SqliteMigratedDbFilename")
        End Set
    End Property

    Public Shared Property CurrentReportFormatTemplate() As String
        Get
            ' Search order: the stored value as a path on its own (absolute, or relative to the
            ' current directory), then under CurrentDocPath, then under InstallDir, and finally
            ' the built-in Resources\Default-ReportFormat.xml under InstallDir. With the stored
            ' default "Default" and no file of that name anywhere, the last branch is taken.
            Dim retCurrentReportFormat As String = ""
            Dim sDocsValmemex As String = Path.Combine(CurrentDocPath, My.Settings.CurrentReportFormat)
            Dim sInstall As String = Path.Combine(InstallDir, My.Settings.CurrentReportFormat)
            If File.Exists(My.Settings.CurrentReportFormat) Then
                retCurrentReportFormat = My.Settings.CurrentReportFormat
            ElseIf File.Exists(sDocsValmemex) Then
                retCurrentReportFormat = sDocsValmemex
            ElseIf File.Exists(sInstall) Then
                retCurrentReportFormat = sInstall
            Else
                retCurrentReportFormat = Path.Combine(InstallDir, "Resources")
                retCurrentReportFormat = Path.Combine(retCurrentReportFormat, "Default-ReportFormat.xml")
            End If
            Return retCurrentReportFormat
        End Get
        Set(ByVal value As String)
            ' Stores the name or path without calling Save. It reaches disk only on a later Save,
            ' such as the shutdown save when SaveMySettingsOnExit is on.
            My.Settings.CurrentReportFormat = value
        End Set
    End Property

    Public Shared ReadOnly Property PersonalReportFormatTemplate() As String
        ' c:\users\<user>\AppData\...RetireNow\Personal-ReportFormat.xml
        Get
            Dim retPersonalReportFormatTemplate As String

            ' Sits beside the configuration file rather than in a document folder, so it follows
            ' wherever the configuration lives.
            retPersonalReportFormatTemplate = UserSettingsPath
            retPersonalReportFormatTemplate = Path.Combine(retPersonalReportFormatTemplate, "Personal-ReportFormat.xml")
            Return retPersonalReportFormatTemplate
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAppColorsPath() As String
        ' c:\program files(x86)\RetireNow\...RetireNow\Resources\Default-AppColors.xml
        Get
            Dim retDefaultAppColorsPath As String

            ' Built from InstallDir, so a development build resolves it under the same raised
            ' folder that InstallDir computes. CurrentAppColorsPath writes this value into an
            ' empty setting.
            retDefaultAppColorsPath = Path.Combine(InstallDir, "Resources")
            retDefaultAppColorsPath = Path.Combine(retDefaultAppColorsPath, "Default-AppColors.xml")
            Return retDefaultAppColorsPath
        End Get
    End Property

    Public Shared Property CurrentAppColorsPath() As String
        Get
            ' This getter has a side effect: an empty setting is filled with the default colors
            ' path and saved. After the first read the stored value stays filled until a caller
            ' assigns another one.
            If My.Settings.CurrentAppColorsPath = "" Then
                My.Settings.CurrentAppColorsPath = DefaultAppColorsPath
                My.Settings.Save()
            End If

            Return My.Settings.CurrentAppColorsPath
        End Get
        Set(value As String)
            My.Settings.CurrentAppColorsPath = value
            My.Settings.Save()
        End Set
    End Property


    ''' <summary>
    ''' This wrapper and DebugFilename below save immediately on assignment, as Doc_Ext and Docx_Ext
    ''' do.
    ''' </summary>
    Public Shared Property DebugEnabled() As Boolean
        Get
            Return My.Settings.DebugEnabled
        End Get
        Set(ByVal value As Boolean)
            My.Settings.DebugEnabled = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property DebugFilename() As String
        Get
            Return My.Settings.DebugFilename
        End Get
        Set(ByVal value As String)
            My.Settings.DebugFilename = value
            My.Settings.Save()
        End Set
    End Property

End Class
