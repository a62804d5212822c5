Imports System.IO
Imports NHibernate
Imports NHibernate.Criterion
Imports NHibernate.Cfg
Imports NHibernate.Cfg.Loquacious
Imports NHibernate.Driver
Imports FluentNHibernate
Imports FluentNHibernate.Cfg
Imports FluentNHibernate.Cfg.Db
Imports FluentNHibernate.Conventions.Helpers
Imports valmemex.Entities

Namespace Db
' Databasse
Public Class DbUtil
    ''' <summary>
    ''' One factory and one session are shared by the whole process; InitializeDb builds the factory
    ''' only while it is Nothing.
    ''' </summary>
    Private Shared _sessionFactory As ISessionFactory
    Private Shared _session As ISession
    Private Shared _sqliteFilename As String                    'Name of SQLite database file (fullpath)

    ' This tells me what to do when building the schema.  Doing Nothing, Creating the DB, or Updating the DB
    Public Enum DbAction
        DoNothing = 0
        CreateDatabase = 1
        UpdateDatabase = 2
    End Enum
    Private Shared _DbActionFlag As DbAction = DbAction.DoNothing

    '------------------------------------------------------
    ' Purpose: Initiailize the Database for NHibernate
    '------------------------------------------------------
    Public Shared Sub InitializeDb()
        ' If we haven't initialized it yet
        If IsNothing(_sessionFactory) Then
            'Check if orig filename exists
            _sqliteFilename = MySettings.SqliteDbFilename
            ' The settings filename is tried first and the migrated filename second.
            If Not IO.File.Exists(_sqliteFilename) Then
                _sqliteFilename = MySettings.SqliteMigratedDbFilename
                'Check if migrated filename exists
                If Not IO.File.Exists(_sqliteFilename) Then
                    Dim Msg As String
                    Msg = "Unable to locate RetireNow database of clients." + ControlChars.CrLf _
                        + "Checked the following two locations:" + ControlChars.CrLf _
                        + "    " + MySettings.SqliteDbFilename + ControlChars.CrLf _
                        + "    " + MySettings.SqliteMigratedDbFilename + ControlChars.CrLf _
                        + "It is recommended you close the application." + ControlChars.CrLf _
                        + "If you continue you may continue to receive warnings and errors."
                    MessageBox.Show(Msg, "ERROR: Unable to access database of clients")
                    ' _sessionFactory stays Nothing here, so the next call to InitializeDb checks
                    ' both locations again.
                    Exit Sub
                End If
            End If
            ' Create the session factory and update the database
            _sessionFactory = CreateSessionFactory(DbAction.UpdateDatabase)
        End If
    End Sub

    '------------------------------------------------------
    ' Purpose: Close the Database for NHibernate
    '------------------------------------------------------
    Public Shared Sub CloseDb()
        ' Close our session
        If _session IsNot Nothing Then
            _session.Close()
            _session = Nothing
        End If

        ' Close the session factory
        If _sessionFactory IsNot Nothing Then
            _sessionFactory.Close()
            _sessionFactory = Nothing
        End If
    End Sub

    '------------------------------------------------------
    ' Purpose: Open a Document
    '------------------------------------------------------
    Public Shared Sub OpenDb(ByVal sqliteDbPath As String)
        ' A factory and session still open are closed first, so no stale session is handed out.
        CloseDb()
        ' Asks for DoNothing, but CreateSessionFactory switches to CreateDatabase if this path
        ' does not exist yet.
        _sqliteFilename = sqliteDbPath
        ' Create our session factory
        _sessionFactory = CreateSessionFactory(DbAction.DoNothing)
    End Sub

    '------------------------------------------------------
    ' Purpose: Recreate the sqlite database file
    '------------------------------------------------------
    Public Shared Sub ReCreateDb()
        ' Close the current Document in progress, and its cached session. The rebuild that follows
        ' drops and recreates every mapped table, so all stored documents are lost.
        CloseDb()
        ' Create our session factory
        _sessionFactory = CreateSessionFactory(DbAction.CreateDatabase)
    End Sub

    '------------------------------------------------------
    ' Purpose: Check if there are differencs in the object model
    '          and the database.  If so, then update the database
    '------------------------------------------------------
    Public Shared Sub UpdateDb()
        ' Close the current Document in progress, and its cached session
        CloseDb()
        ' Create our session factory
        _sessionFactory = CreateSessionFactory(DbAction.UpdateDatabase)
    End Sub

    '------------------------------------------------------
    ' Purpose: Create the Session Factory based on configuration
    '------------------------------------------------------
    Private Shared Function CreateSessionFactory(ByVal DoDbAction As DbAction) As ISessionFactory
        ' Set before BuildSessionFactory because BuildSchema reads this shared flag from the
        ' ExposeConfiguration callback.
        _DbActionFlag = DoDbAction

        ' Get the Fluent Configuration
        Dim config As FluentConfiguration = Fluently.Configure()

        ' Database Configuration
        GUIUtil.CreateDirIfNecessary(MySettings.CurrentDocPath)
        Dim sqlLiteFilename As String = _sqliteFilename
        ' A missing file always forces a full create, whatever action the caller asked for.
        If Not File.Exists(sqlLiteFilename) Then
            _DbActionFlag = DbAction.CreateDatabase
        End If
        config.Database(SQLiteConfiguration.Standard.UsingFile(sqlLiteFilename).ShowSql())

        ' Defines where to find mapping entities/classes
        config.Mappings(Sub(x) x.FluentMappings.AddFromAssemblyOf(Of Person)().Conventions.Add(DefaultLazy.Never()))

        ' Build Schema
        config.ExposeConfiguration(AddressOf BuildSchema)

        ' Turn it into a session factory.
        Return config.BuildSessionFactory()
    End Function

    '------------------------------------------------------
    ' Purpose: This will build the schema for NHibernate
    '------------------------------------------------------
    Private Shared Sub BuildSchema(ByVal config As NHibernate.Cfg.Configuration)
        If _DbActionFlag = DbAction.CreateDatabase Then
            ' Make NHibernate initiate the database from scratch
            Dim se As New NHibernate.Tool.hbm2ddl.SchemaExport(config)
            Dim DropFirst As Boolean = True
            ' DropFirst drops the existing tables before creating them.
            se.Create(True, DropFirst)       'Display SQL and execute it against the database
        ElseIf _DbActionFlag = DbAction.UpdateDatabase Then
            Dim su As New NHibernate.Tool.hbm2ddl.SchemaUpdate(config)
            ' SchemaUpdate only adds missing tables and columns and keeps existing rows.
            su.Execute(True, True)
        Else
            Dim se As New NHibernate.Tool.hbm2ddl.SchemaExport(config)
            ' With DoNothing the schema script is still generated and shown, but nothing runs
            ' against the file.
            se.Create(True, False)            'Display SQL only, do not execute it
        End If
        ' Reset so a factory built later without setting the flag does not repeat a create or
        ' update.
        _DbActionFlag = DbAction.DoNothing
    End Sub

    '------------------------------------------------------
    ' Purpose: Create a database session
    '------------------------------------------------------
    Public Shared Function createSession() As ISession
        ' The same session is handed to every caller until CloseDb closes it.
        If _session Is Nothing Then
            _session = _sessionFactory.OpenSession()
        End If
        Return _session
    End Function

    '------------------------------------------------------
    ' Purpose: List all the Uers
    '------------------------------------------------------
    Public Shared Function ListUsersInDb() As List(Of String)
        Dim UserList As New List(Of String)
        Dim session As ISession = createSession()
        Dim query As IQuery = session.CreateQuery("FROM Document Order by Document_ID")
        Dim TheDoc As Document
        For Idx As Integer = 0 To query.List(Of Document).Count - 1
            TheDoc = query.List(Of Document)()(Idx)
            UserList.Add(TheDoc.Client.ClientInfo.FullName)
        Next
        ' The list is sorted by full name, so the Document_ID order from the query is lost;
        ' duplicate names are kept.
        UserList.Sort()
        Return UserList
    End Function
End Class
End Namespace
