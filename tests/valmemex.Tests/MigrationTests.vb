Imports System.IO
Imports valmemex
Imports valmemex.Entities

''' <summary>
''' The migration works on the program's real folders under the Documents folder, so these tests
''' set aside a migrated folder already there, and put it back after removing what they made.
''' </summary>
Public Class MigrationTests

    ''' <summary>
    ''' Moves any existing migrated folder to a GUID-suffixed sibling, runs the check, then deletes
    ''' whatever the check created and moves the original back. Finally runs even when an assert
    ''' fails.
    ''' </summary>
    Private Shared Sub WithoutMigratedFolder(ByVal Check As Action)
        Dim Dir As String = MySettings.MigratedResultsDir
        Dim Aside As String = Dir & "-" & Guid.NewGuid.ToString("N")
        Dim HadDir As Boolean = Directory.Exists(Dir)
        If HadDir Then Directory.Move(Dir, Aside)
        Try
            Check()
        Finally
            ' The delete has to come before the move back, because Directory.Move fails if the
            ' destination already exists.
            If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
            If HadDir Then Directory.Move(Aside, Dir)
        End Try
    End Sub

    <Fact>
    Public Sub OldDatabaseBecomesADocumentAndIsMovedAside()
        WithoutMigratedFolder(AddressOf MigrateOldDatabase)
    End Sub

    Private Sub MigrateOldDatabase()
        ' Eight characters of a GUID make the database, pointer file and client folder names
        ' unique for each run inside the real document folder.
        Dim Tag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim DbFile As String = Path.Combine(Path.GetTempPath(), "old-" & Tag & ".s3db")
        ' The pointer file sits beside the database with the .rns extension. After the database is
        ' closed, it is written with the document id on its first line and its own path on the
        ' second.
        Dim PointerFile As String = Path.ChangeExtension(DbFile, ".rns")
        Dim ClientDir As String = Path.Combine(MySettings.CurrentDocPath, "Ann Old" & Tag)
        Try
            ' Version 2 wrote its documents through these mappings.
            Dim OldDoc As New Document
            OldDoc.Client.ClientInfo = New Person With {.FirstName = "Ann", .LastName = "Old" & Tag, .DOB = New Date(1958, 3, 4), .RetirementAge = 66}
            OldDoc.Client.SpouseInfo = New Person With {.FirstName = "Bob", .LastName = "Old" & Tag, .DOB = New Date(1956, 7, 8)}
            OldDoc.Client.Comment = "likes boats"
            OldDoc.Accounts.Add(New IncomeSourceAccount(2024) With {.Owner = "Ann Old" & Tag, .Source = "Social Security", .AnnualAmount = 24000, .COLAFlag = True, .COLAPct = 0.02})
            Dim Ifa As New IFAAccount With {.Owner = "Bob Old" & Tag, .Source = "Annuity", .Deposit = 100000, .YearsOfDeferral = 5, .StartYear = 2029, .PayoutPct = 0.05}
            OldDoc.IFAAccounts.Add(Ifa)
            OldDoc.FilePath = PointerFile
            ' The database is opened, written in one transaction and closed before migration, so
            ' the migration opens the file itself.
            Db.DbUtil.OpenDb(DbFile)
            Dim Session = Db.DbUtil.createSession()
            Using Trans = Session.BeginTransaction()
                Session.Save(Ifa)      ' New gives it an id, so a cascade would take it for a stored row
                Session.Save(OldDoc)
                Trans.Commit()
            End Using
            Db.DbUtil.CloseDb()
            File.WriteAllLines(PointerFile, {OldDoc.Document_ID.ToString, PointerFile})

            OptionsForm.DoMigrationToV3(Nothing, DbFile)

            ' The migrated document is saved in a folder named from the client's full name under
            ' CurrentDocPath, with both accounts under the "(Current)" choice.
            Dim NewDoc As DocWithChoices = DocWithChoices.OpenDocument(ClientDir, False)
            Assert.NotNull(NewDoc)
            Assert.Equal(New Date(1958, 3, 4), NewDoc.Client.ClientInfo.DOB.Value)
            Assert.Equal(66, NewDoc.Client.ClientInfo.RetirementAge)
            Assert.Equal("Bob Old" & Tag, NewDoc.Client.SpouseInfo.FullName)
            Assert.Equal("likes boats", NewDoc.Client.Comment)
            Dim Current As Choice = NewDoc.FindChoice("(Current)")
            Dim Isa As IncomeSourceAccount = Assert.Single(Current.Accounts)
            Assert.Equal("Social Security", Isa.Source)
            Assert.Equal(24000.0, Isa.AnnualAmount)
            Assert.Equal(0.02, Isa.COLAPct)
            Dim NewIfa As IFAAccount = Assert.Single(Current.IFAAccounts)
            Assert.Equal("Bob Old" & Tag, NewIfa.Owner)
            Assert.Equal(100000.0, NewIfa.Deposit)
            Assert.Equal(0.05, NewIfa.PayoutPct)
            ' After a successful migration both the database and its pointer file have been moved
            ' into MigratedResultsDir and are gone from their old place.
            Assert.False(File.Exists(DbFile))
            Assert.True(File.Exists(Path.Combine(MySettings.MigratedResultsDir, Path.GetFileName(DbFile))))
            Assert.True(File.Exists(Path.Combine(MySettings.MigratedResultsDir, Path.GetFileName(PointerFile))))
        Finally
            ' CloseDb runs again here so that a failure while writing cannot leave the database
            ' open when it is deleted; File.Delete does nothing for a file that is not there.
            Db.DbUtil.CloseDb()
            If Directory.Exists(ClientDir) Then Directory.Delete(ClientDir, True)
            File.Delete(DbFile)
            File.Delete(PointerFile)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutOldDatabaseOnlyTheMigratedFolderIsMade()
        WithoutMigratedFolder(
            Sub()
                ' A fresh GUID path that has never existed. The results folder is still created,
                ' but left empty.
                OptionsForm.DoMigrationToV3(Nothing, Path.Combine(Path.GetTempPath(), "missing-" & Guid.NewGuid.ToString("N") & ".s3db"))
                Assert.True(Directory.Exists(MySettings.MigratedResultsDir))
                Assert.Empty(Directory.GetFileSystemEntries(MySettings.MigratedResultsDir))
            End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableDatabaseIsReportedAndKeptForTheNextStart()
        Dim DbFile As String = Path.Combine(Path.GetTempPath(), "bad-" & Guid.NewGuid.ToString("N") & ".s3db")
        ' Plain text with the .s3db extension, so opening it as a database fails.
        File.WriteAllText(DbFile, "not a database")
        Try
            WithoutMigratedFolder(
                Sub()
                    ' The failure shows exactly one message box, leaves the file where it was and
                    ' creates no results folder, so the next start tries the migration again.
                    Dim Shown As List(Of String) = CloseMessageBoxesDuring(Sub() OptionsForm.DoMigrationToV3(Nothing, DbFile))
                    Assert.Single(Shown)
                    Assert.True(File.Exists(DbFile))
                    Assert.False(Directory.Exists(MySettings.MigratedResultsDir))
                End Sub)
        Finally
            File.Delete(DbFile)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsScreenSavesTheDebugLogFileAndADocumentFolderThatExists()
        Dim Settings As valmemex.My.MySettings = valmemex.My.MySettings.Default
        ' The shared DebugFilename and the two user settings are captured so Finally can restore
        ' them whatever the asserts do.
        Dim Before As String() = {MySettings.DebugFilename, Settings.Doc_Path, Settings.Doc_SubDir}
        Dim Wanted As String = Path.Combine(Path.GetTempPath(), "options-" & Guid.NewGuid.ToString("N") & ".log")
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "options-" & Guid.NewGuid.ToString("N"))
        Try
            Using Screen As New OptionsForm
                Screen.Show()
                Screen.txtDebugFilename.Text = Wanted
                ' A folder that does not exist yet; Save creates it, as the next assert checks.
                Screen.txtDocPath.Text = Path.Combine(Folder, "Plans3")
                Screen.btnSave.PerformClick()
                Assert.True(Directory.Exists(Path.Combine(Folder, "Plans3")))
                ' An empty box is no folder: the setting goes back to "(default)".
                Screen.txtDocPath.Text = ""
                Screen.btnSave.PerformClick()
            End Using
            ' Read back from the saved file.
            Settings.Reload()
            Assert.Equal(Wanted, MySettings.DebugFilename)
            Assert.Equal("(default)", Settings.Doc_Path)
        Finally
            Settings.Doc_Path = Before(1)
            Settings.Doc_SubDir = Before(2)
            MySettings.DebugFilename = Before(0)
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
