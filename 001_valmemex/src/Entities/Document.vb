Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security
Imports Microsoft.Win32.SafeHandles
Imports NHibernate
Imports valmemex.Db
Imports Microsoft.Win32

Namespace Entities
''' <summary>
''' The pointer file on disk holds two lines: the Document_ID first, then its own full path.
''' </summary>
Public Class Document
    Private m_bIsXmlDoc As Boolean                              'Is this an XML document
    Public Property Document_ID() As Long                       'Id of -1 means it's not saved to the DB yet
    Public Property FilePath() As String                        'String = Null means this is a new Document
    Public Property Owner() As String                           'Full path name of the file
    Public Property Client() As Client
    Public Property Accounts() As IList(Of IncomeSourceAccount) 'HYBRID Accounts: SourceAccount objects w/FILE contents
    Public Property IFAAccounts() As IList(Of Entities.IFAAccount) 'Accounts w/FILE contents
    Public Property BrokerDealerInfo() As BrokerDealerInfo      'Info about financial planner
    Public Property DbVersion() As Integer                      'Db Version Used to detect changes in DB model

    ' Public Sub New()
    '   Initailze the fields so there is no NULL pointers
    Public Sub New()
        Document_ID = -1                                        'Id of -1 means it's not saved to the DB yet
        FilePath = Nothing                                      'String = Null means this is a new Document
        Owner = Nothing
        Me.Client = New Client
        Me.BrokerDealerInfo = New BrokerDealerInfo
        Accounts = New List(Of Entities.IncomeSourceAccount)
        IFAAccounts = New List(Of Entities.IFAAccount)
        ' Stamped with the current DB_VERSION so model changes can be detected later.
        DbVersion = DB_VERSION
    End Sub

    ' Save Method
    '   If we want to save a document to the Users Data Directory
    '   then this needs to be smart enough to know that (PITA)
    Public Sub Save()
        Throw New Exception("This should not be called anymore")
    End Sub

    '--------------------------------
    ' Save an NHibernate document
    '--------------------------------
    Protected Sub SaveNHibernateDocument()
        Dim ioWriter As StreamWriter = Nothing
        Dim FilePathAndName As String = ""
        Dim oTrans As ITransaction = Nothing
        Try
            ' Get the filename we will save it as.
            Dim ClientName As String = Me.Client.ClientInfo.FullName
            GUIUtil.CreateDirIfNecessary(MySettings.CurrentDocPath)
            ' The file name comes from the client's full name, so renaming the client moves the
            ' pointer file below.
            Dim FilenameNoExt As String = GUIUtil.ClientNameToFilename(ClientName)
            FilePathAndName = MySettings.CurrentDocPath + "\" _
                + FilenameNoExt + MySettings.Doc_Ext

            ' Save to the database
            Dim session As ISession = DbUtil.createSession()
            ' The database commit happens before the pointer file is written. If writing fails
            ' afterwards, the row stays, because rollback is skipped once committed.
            oTrans = session.BeginTransaction()
            session.SaveOrUpdate(Me)
            oTrans.Commit()

            ' If old filename and new filename don't match, then delete old one
            ' NOTE: I can do this because we open & save right away so it can't be open somewhere else
            '       If we enable open/save of loose documents, then this will not work properly
            If (Not (Me.FilePath Is Nothing)) AndAlso (Not FilePathAndName.Equals(Me.FilePath)) Then
                ' The old pointer file is removed and FilePath is cleared, so the block below
                ' writes one under the new name.
                File.Delete(Me.FilePath)
                Me.FilePath = Nothing
            End If

            ' If the file doesn't exist, then save it
            If Me.FilePath Is Nothing Then
                ioWriter = New StreamWriter(FilePathAndName, append:=False)
                ' Opening reads only the first two lines, ID then path, so this order must stay.
                ioWriter.WriteLine(Document_ID)
                ioWriter.WriteLine(FilePathAndName)
                ' FilePath is set only after both lines have been written.
                FilePath = FilePathAndName
                ioWriter.Close()
            End If
        Catch ex As Exception
            If Not (ioWriter Is Nothing) Then ioWriter.Close()
            If (Not (oTrans Is Nothing)) AndAlso Not (oTrans.WasCommitted) Then oTrans.Rollback()
            Dim ErrMsg As String = "Unable to Save VALMEMEXApp Document at [" + FilePathAndName + "]." + ControlChars.CrLf _
                + "If this is the first time you are seeing this, then please make sure" + ControlChars.CrLf _
                + "the directory exists, and re-try saving.  If this problem pursists" + ControlChars.CrLf _
                + "then please report this problem via the Help ... Report a Problem screen"
            GUIUtil.ShowError(ErrMsg, ex)
        End Try
    End Sub

    '---------------------------------
    ' Open a Document
    '---------------------------------
    Public Shared Function OpenDocument(ByVal TheFilename As String, Optional ByVal showErrorFlag As Boolean = True) As Document
        Throw New Exception("This should not be called")
    End Function

    '--------------------------------
    ' Open an NHibernate document
    '--------------------------------
    Public Shared Function OpenNHibernateDocument(ByVal TheFilename As String) As Document
        ' Every failure path returns Nothing, so callers must check the result.
        OpenNHibernateDocument = Nothing

        Try
            ' Get the ID and Filename from the storage file
            Dim ioReader As New StreamReader(TheFilename)
            Dim IdStr As String = ioReader.ReadLine()
            ' This line must equal the path being opened, compared case-insensitively. A pointer
            ' file that was moved or copied is refused.
            Dim StoredFilename As String = ioReader.ReadLine()
            ioReader.Close()
            ' Long.Parse throws on an empty or non-numeric first line, after the file is closed;
            ' the Catch below shows the general open error.
            Dim Document_ID As Long = Long.Parse(IdStr)

            ' Don't let them open up if file is inconsistent
            If StoredFilename.ToLower.Equals(TheFilename.ToLower) Then

                ' Find the Document in the DB.
                Dim session As ISession = DbUtil.createSession()
                Dim query As IQuery = session.CreateQuery("FROM Document WHERE Document_ID=:docId")
                query.SetParameter("docId", Document_ID)
                ' Zero matches, or more than one, shows an error and returns Nothing.
                If query.List(Of Document)().Count <> 1 Then
                    Dim ErrorMsg As String = "Error reading document ID=" & Document_ID & " from the database." + ControlChars.CrLf _
                        + "If this is the first time you are seeing this, then there might be" + ControlChars.CrLf _
                        + "a problem with the INTERNAL database used to store the documents." + ControlChars.CrLf _
                        + "If you've moved this document from one computer to another, then" + ControlChars.CrLf _
                        + "this is not supported.  Please delete this document."
                    GUIUtil.ShowError(ErrorMsg, Nothing)
                    Exit Function
                End If
                ' The back-pointer from Client to its Document is restored next, since it is not
                ' stored with the client.
                OpenNHibernateDocument = query.List(Of Document)()(0)

                ' Set the document for the client
                OpenNHibernateDocument.Client.Document = OpenNHibernateDocument

                ' Make sure the code reading it in can always use the Spouse (no matter what)
                If OpenNHibernateDocument.Client.SpouseInfo Is Nothing Then
                    ' After opening, SpouseInfo is never Nothing.
                    OpenNHibernateDocument.Client.SpouseInfo = New Person
                End If
            Else
                Dim Msg As String = "The file you have selected:" + ControlChars.CrLf _
                    + "    " + TheFilename + ControlChars.CrLf _
                    + "Can not be opened if it has been moved from the RetireNow directory." + ControlChars.CrLf _
                    + "Please return it to the following location and try again" + ControlChars.CrLf _
                    + "    " + StoredFilename + ControlChars.CrLf + ControlChars.CrLf _
                    + "Only files that have been created using the RetireNow version 3 or later can" + ControlChars.CrLf _
                    + "be moved."

                MessageBox.Show(Msg, "ERROR: Unable to open file", MessageBoxButtons.OK)
                Exit Function
            End If
        Catch ex As Exception
            Dim ErrMsg As String = "Unable to Open the VALMEMEXApp Document at [" + TheFilename + "]." + ControlChars.CrLf _
                + "If this is the first time you are seeing this, then please make sure" + ControlChars.CrLf _
                + "the file exists, and re-try saving. "
            GUIUtil.ShowError(ErrMsg, ex)
            OpenNHibernateDocument = Nothing
        End Try
    End Function

End Class
End Namespace
