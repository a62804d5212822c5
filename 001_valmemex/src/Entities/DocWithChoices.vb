Imports System.IO
Imports System.Xml.Serialization

Namespace Entities
    ''' <summary>
    ''' The document the screens edit: a client and its choices (the working tab "(Current)" plus
    ''' saved scenarios). Saved as XML in CurrentDocPath\&lt;client's full name&gt;\.
    ''' Stand-alone rather than a Document, whose interface-typed lists XmlSerializer refuses.
    ''' </summary>
    <Serializable()> Public Class DocWithChoices
        Public Property Client() As Client
        <XmlIgnore()> Public Property Choices() As List(Of Choice)
        Public Property ActiveChoiceName() As String
        Public Property UltraTabPositions() As String
        ''' <summary>Where the document was last saved or opened from; Nothing until then.</summary>
        <XmlIgnore()> Public Property FilePath() As String

        ''' <summary>
        ''' Choices go to XML as an array, which the reader assigns: it would add the file's
        ''' choices to the "(Current)" that New puts in the list.
        ''' </summary>
        <XmlArray("Choices")> Public Property ChoicesArray() As Choice()
            Get
                Return Choices.ToArray
            End Get
            Set(ByVal value As Choice())
                Choices = New List(Of Choice)(value)
            End Set
        End Property

        Public Sub New()
            Choices = New List(Of Choice) From {New Choice With {.ChoiceName = "(Current)"}}
            ActiveChoiceName = "(Current)"
            UltraTabPositions = ""
        End Sub

        ' True until the document has been saved or opened.
        Public ReadOnly Property IsNew() As Boolean
            Get
                Return FilePath Is Nothing
            End Get
        End Property

        ' Found by name on every access, so it follows ActiveChoiceName; the first choice if none has it.
        Public ReadOnly Property ActiveChoice() As Choice
            Get
                Dim found As Choice = FindChoice(ActiveChoiceName)
                If found Is Nothing Then found = Choices(0)
                Return found
            End Get
        End Property

        Public Function FindChoice(ByVal Name As String) As Choice
            Return Choices.Find(Function(c) c.ChoiceName = Name)
        End Function

        Public Sub DeleteChoiceName(ByVal Name As String)
            Choices.RemoveAll(Function(c) c.ChoiceName = Name)
        End Sub

        ''' <summary>
        ''' Name &amp; Suffix, or with " (2)", " (3)"... added when a choice already has that name.
        ''' </summary>
        Public Function MakeTabNameUnique(ByVal Name As String, ByVal Suffix As String) As String
            Dim NewName As String = Name & Suffix
            Dim n As Integer = 2
            While FindChoice(NewName) IsNot Nothing
                NewName = Name & Suffix & " (" & n & ")"
                n += 1
            End While
            Return NewName
        End Function

        ' The report's column name for an account.
        Public Function GetColumnHeaderName(ByVal Owner As String, ByVal Source As String) As String
            Return Owner & " - " & Source
        End Function

        ''' <summary>
        ''' Column names must be unique in the report's table: False when another account of the
        ''' active choice, of either kind, gives the same header. Acct, the one being edited, is skipped.
        ''' </summary>
        Public Function IsColumnHeaderUnique(ByVal Acct As Object, ByVal Owner As String, ByVal Source As String) As Boolean
            Dim Name As String = GetColumnHeaderName(Owner, Source)
            For Each other As IncomeSourceAccount In ActiveChoice.Accounts
                If other IsNot Acct AndAlso GetColumnHeaderName(other.Owner, other.Source) = Name Then Return False
            Next
            For Each other As IFAAccount In ActiveChoice.IFAAccounts
                If other IsNot Acct AndAlso GetColumnHeaderName(other.Owner, other.Source) = Name Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Writes the document to CurrentDocPath\&lt;full name&gt;\&lt;full name&gt;.rnsx (the folder
        ''' GetClientsDataDir names). After a rename the file under the old name is removed.
        ''' </summary>
        Public Sub Save()
            Dim FilePathAndName As String = ""
            Try
                Dim FilenameNoExt As String = GUIUtil.ClientNameToFilename(Client.ClientInfo.FullName)
                Dim Dir As String = Path.Combine(MySettings.CurrentDocPath, FilenameNoExt)
                GUIUtil.CreateDirIfNecessary(Dir)
                FilePathAndName = Path.Combine(Dir, FilenameNoExt & MySettings.Docx_Ext)
                Dim serializer As New XmlSerializer(GetType(DocWithChoices))
                Using writer As New StreamWriter(FilePathAndName)
                    serializer.Serialize(writer, Me)
                End Using
                ' As full paths: CurrentDocPath is joined with "\", which Mono maps, while an opened path has "/".
                If FilePath IsNot Nothing AndAlso Path.GetFullPath(FilePath) <> Path.GetFullPath(FilePathAndName) AndAlso File.Exists(FilePath) Then
                    File.Delete(FilePath)
                End If
                FilePath = FilePathAndName
            Catch ex As Exception
                GUIUtil.ShowError("Unable to Save the document at [" & FilePathAndName & "].", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Reads a document from its file, or from the first document file in a client's folder.
        ''' Returns Nothing when it cannot, showing why when showErrorFlag.
        ''' </summary>
        Public Shared Function OpenDocument(ByVal TheFilename As String, Optional ByVal showErrorFlag As Boolean = True) As DocWithChoices
            Try
                Dim TheFile As String = TheFilename
                If Directory.Exists(TheFilename) Then
                    Dim files() As String = Directory.GetFiles(TheFilename, "*" & MySettings.Docx_Ext)
                    If files.Length = 0 Then Throw New FileNotFoundException("No document in this folder.", TheFilename)
                    TheFile = files(0)
                End If
                Dim doc As DocWithChoices
                Using reader As New StreamReader(TheFile)
                    doc = CType(New XmlSerializer(GetType(DocWithChoices)).Deserialize(reader), DocWithChoices)
                End Using
                doc.FilePath = TheFile
                doc.Client.DocWithChoices = doc
                If doc.Client.SpouseInfo Is Nothing Then doc.Client.SpouseInfo = New Person
                Return doc
            Catch ex As Exception
                If showErrorFlag Then GUIUtil.ShowError("Unable to Open the document at [" & TheFilename & "].", ex)
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
