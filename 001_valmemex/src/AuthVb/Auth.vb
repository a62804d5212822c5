' Handles authentication and registration: AuthHelper creates one shared cslib authentication
' object on first use, forwards authorization requests to it, and stores registration and auth
' data as XML strings in application settings. Registering fills in the machine id, saves the
' registration (which also builds and saves a matching AuthInfo), then sends a notification email
' asynchronously. The email's completion callback marks the registration email as sent.
' Auth_ForTesting implements the same interface with fixed answers and contacts no server. Shared
' fields hold the current implementation and a cached AuthInfo, so every caller sees the same
' state.
Imports System.Xml.Serialization
Imports System.Net.NetworkInformation

Namespace AuthVb
    Public Class Auth_ForTesting : Implements valmemex.cslib.Auth.IAuthAPI
        Function IsUserAuthorizedRequest(ByVal MyAuthRequest As valmemex.cslib.Auth.AuthRequest) As valmemex.cslib.Auth.AuthResponse Implements valmemex.cslib.Auth.IAuthAPI.IsUserAuthorizedRequest
            ' Every call builds a fresh response with the same values: a "use last known result"
            ' code, a trial licence, a 61-second re-check interval, and a validity window ending
            ' five minutes after Globals.MyNow.
            Dim oResponse As New valmemex.cslib.Auth.AuthResponse
            oResponse.AuthResult = valmemex.cslib.Auth.EAuthResult.ZeroResultReturnedUseLastKnownAuthResult
            oResponse.LicenceType = valmemex.cslib.Auth.ELicenceType.Trial
            oResponse.NextAuthIntervalInSec = 61
            oResponse.GoodUntilDateTime = valmemex.Globals.MyNow.AddMinutes(5)
            Return oResponse
        End Function

        Function GetConnectionInfoDebugString() As String Implements valmemex.cslib.Auth.IAuthAPI.GetConnectionInfoDebugString
            Return "(MOCK SERVER No Connection made)"
        End Function

        Function IsAuthServerUp() As valmemex.cslib.Auth.EAuthResult Implements valmemex.cslib.Auth.IAuthAPI.IsAuthServerUp
            ' Always reports no service connection, so a caller comparing against AuthServerUp
            ' gets False.
            Return cslib.Auth.EAuthResult.NoServiceConnectionPleaseTryAgainLater
        End Function
    End Class

    Public Class AuthHelper
        ''' <summary>
        ''' Every forwarding method calls through this interface field, which stays Nothing until
        ''' MyInit has run.
        ''' </summary>
        Private Shared m_myAuth As valmemex.cslib.Auth.IAuthAPI
        Private Shared m_myAuth_InfusionSoft As valmemex.cslib.Auth.Auth_InfusionSoft2
        Private Shared m_myAuth_AllowAll As valmemex.cslib.Auth.Auth_AllowAll

        Public Shared Sub MyInit()
            ' Only the first call creates the implementation and logs; later calls keep the
            ' existing instance.
            If (m_myAuth Is Nothing) Then
                m_myAuth_InfusionSoft = New valmemex.cslib.Auth.Auth_InfusionSoft2
                m_myAuth = m_myAuth_InfusionSoft
                cslib.MyLogger.Log("AuthHelper.MyInit using m_myAuth_InfusionSoft")

            End If
        End Sub

        Public Shared Sub RegisterUser(ByVal TheRegistrationInfo As cslib.Auth.RegistrationInfo)
            With TheRegistrationInfo
                ' The computer id must be set before saving, because SaveRegistrationInfo copies
                ' UniqComputerId into the derived AuthInfo, and the email body also reports it.
                MyInit()
                .UniqComputerId = LookupUniqComputerId()
                SaveRegistrationInfo(TheRegistrationInfo)
                SendEmailRegistration.sendEmail(SendEmailRegistration.WhySendEnum.EulaAccepted, TheRegistrationInfo)
            End With
        End Sub
        Public Shared Function IsUserAuthorizedRequest(ByVal MyAuthRequest As valmemex.cslib.Auth.AuthRequest) As valmemex.cslib.Auth.AuthResponse
            MyInit()
            cslib.MyLogger.Log("AuthHelper.IsUserAuthorizedRequest: " & MyAuthRequest.ToString)
            ' The request and the response are both logged around the call, so a Nothing response
            ' would make the second log line throw.
            Dim oResponse As valmemex.cslib.Auth.AuthResponse = m_myAuth.IsUserAuthorizedRequest(MyAuthRequest)
            cslib.MyLogger.Log("AuthHelper.IsUserAuthorizedRequest: returning " & oResponse.ToString)
            Return oResponse

        End Function


        Public Shared Function GetConnectionInfoDebugString()
            MyInit()
            Return m_myAuth.GetConnectionInfoDebugString
        End Function
        Public Shared Function LookupUniqComputerId() As String
            Dim sResult As String = ""
            Dim nic As NetworkInterface
            ' The result is the physical address of the first interface, in enumeration order,
            ' that is up and supports IPv4, as an unseparated hex string. With no such interface,
            ' an empty string is returned.
            For Each nic In NetworkInterface.GetAllNetworkInterfaces()
                If (nic.OperationalStatus = OperationalStatus.Up And nic.Supports(NetworkInterfaceComponent.IPv4)) Then
                    sResult = nic.GetPhysicalAddress.ToString()
                    Exit For
                End If
            Next
            Return sResult
        End Function

        Public Shared Sub SetRegistrationEmailSuccessfullySent(ByVal TheValue As Boolean)
            ' GetRegistrationInfo returns Nothing when no registration XML is stored, and in that
            ' case this assignment throws.
            Dim oRegistrationInfo As cslib.Auth.RegistrationInfo = GetRegistrationInfo()
            oRegistrationInfo.RegistrationEmailSuccessfullySent = TheValue
        End Sub

        Private Shared _oCurAuthInfo As cslib.Auth.AuthInfo
        Public Shared Function GetAuthInfo() As cslib.Auth.AuthInfo
            ' The setting is deserialized only while the cache is empty. Once it is loaded, or
            ' once SaveAuthInfo sets it, later calls return the cached object without reading
            ' settings again. An empty setting leaves the result Nothing and is checked again on
            ' the next call.
            If (_oCurAuthInfo Is Nothing) Then
                If (My.Settings.AuthInfo <> "") Then
                    Dim myinstance As New valmemex.cslib.Auth.AuthInfo()
                    Dim serializer As New XmlSerializer(myinstance.GetType())
                    Dim sr As New System.IO.StringReader(My.Settings.AuthInfo)
                    _oCurAuthInfo = CType(serializer.Deserialize(sr), valmemex.cslib.Auth.AuthInfo)
                End If
            End If
            If (_oCurAuthInfo Is Nothing) Then
                cslib.MyLogger.Log("AuthHelper.GetAuthInfo: return null/Nothing")
            Else
                cslib.MyLogger.Log("AuthHelper.GetAuthInfo: return " & _oCurAuthInfo.ToString)
            End If

            Return _oCurAuthInfo
        End Function

        Public Shared Sub SaveAuthInfo(ByVal TheAuthInfo As cslib.Auth.AuthInfo)
            With TheAuthInfo
                Dim serializer As New XmlSerializer(.GetType())
                Dim sw As New System.IO.StringWriter
                serializer.Serialize(sw, TheAuthInfo)

                ' The setting and the cache are updated together, so GetAuthInfo returns this same
                ' object afterwards. Save then writes the settings to disk.
                My.Settings.AuthInfo = sw.ToString
                _oCurAuthInfo = TheAuthInfo

                cslib.MyLogger.Log("AuthHelper.SaveAuthInfo: " & _oCurAuthInfo.ToString)
                My.Settings.Save()
            End With

        End Sub

        Public Shared Function GetRegistrationInfo() As cslib.Auth.RegistrationInfo
            ' Nothing is cached here: each call deserializes a new object from the setting, or
            ' returns Nothing when the setting is empty.
            Dim oResult As cslib.Auth.RegistrationInfo = Nothing
            Dim sXml As String = My.Settings.RegistrationInfo
            If (sXml <> "") Then
                oResult = New valmemex.cslib.Auth.RegistrationInfo()
                Dim serializer As New XmlSerializer(oResult.GetType())
                Dim sr As New System.IO.StringReader(sXml)
                oResult = CType(serializer.Deserialize(sr), valmemex.cslib.Auth.RegistrationInfo)
            End If
            Return oResult
        End Function

        Public Shared Sub SaveRegistrationInfo(ByVal TheRegistrationInfo As cslib.Auth.RegistrationInfo)
            With TheRegistrationInfo
                Dim serializer As New XmlSerializer(.GetType())
                Dim sw As New System.IO.StringWriter
                serializer.Serialize(sw, TheRegistrationInfo)
                My.Settings.RegistrationInfo = sw.ToString
                My.Settings.Save()

                ' Saving a registration also replaces the stored AuthInfo with one built from its
                ' email and computer id, which keeps the two settings in step.
                Dim oAuthInfo As New cslib.Auth.AuthInfo(TheRegistrationInfo.Email, TheRegistrationInfo.UniqComputerId)
                SaveAuthInfo(oAuthInfo)

            End With

        End Sub

        Public Shared Function IsHostUp() As Boolean
            ' Returns True only when the implementation reports AuthServerUp; any other result,
            ' including the no-connection code, gives False.
            Return m_myAuth.IsAuthServerUp() = cslib.Auth.EAuthResult.AuthServerUp
        End Function
    End Class

    Public Class SendEmailRegistration
        ''' <summary>
        ''' Set to True at the end of every completion callback, whatever the outcome.
        ''' </summary>
        Private Shared mailSent As Boolean = False

        Private Shared Sub SendCompletedCallback(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
            ' sendEmail passes Nothing as the user state, so token is Nothing here.
            Dim token As String = CType(e.UserState, String)
            If (e.Cancelled) Then
                Console.WriteLine("[{0}] Send canceled.", token)
            End If
            ' The registration's sent flag is set only when the send finished without an error.
            If (Not e.Error Is Nothing) Then
            Else
                AuthHelper.SetRegistrationEmailSuccessfullySent(True)
            End If
            mailSent = True
        End Sub

        Public Enum WhySendEnum
            EulaAccepted
            EulaDataUpdated
        End Enum

        Public Shared Sub sendEmail(ByVal WhySend As WhySendEnum, ByVal TheRegistrationInfo As cslib.Auth.RegistrationInfo)
            With TheRegistrationInfo
                Dim password As String
                Dim LoginName As String
                Dim DLAddressDomain As String = "demoregister-host.example"
                ' Drops the first four characters of the literal. The rest becomes the domain for
                ' the mail server name, the sender login and the list recipient.
                DLAddressDomain = DLAddressDomain.Substring(4)
                Dim myServer As String = "mail." & DLAddressDomain

                LoginName = "Register@" & DLAddressDomain
                Dim Address_RegisterDL As String = "register-dl@" & DLAddressDomain
                Dim smtpClient As New System.Net.Mail.SmtpClient(myServer, 2525)
                Dim from As New System.Net.Mail.MailAddress(LoginName)
                Dim [to] As New System.Net.Mail.MailAddress(Address_RegisterDL)
                ' When running under Visual Studio, the recipient is replaced by a developer
                ' address on the same domain.
                If (Globals.IsRunningInVisualStudio()) Then
                    Dim sAddress As String = "@" & DLAddressDomain
                    sAddress = "devtester" & sAddress
                    [to] = New System.Net.Mail.MailAddress(sAddress)
                End If
                Dim message As New System.Net.Mail.MailMessage(from, [to])

                Dim body As String

                body = "The following person has registered with RetireNow App" & vbCrLf & _
                            "======================================================================" & vbCrLf & _
                            "WhySent: " & WhySend.ToString() & vbCrLf & _
                            "WhenSentLocalTime: " & Now().ToString() & vbCrLf & _
                            "Email: " & .Email & vbCrLf & _
                            "FirstName: " & .FirstName & vbCrLf & _
                            "LastName: " & .LastName & vbCrLf & _
                            "BrokerDealer: " & .BrokerDealer & vbCrLf & _
                            "RIA_IAR_Name: " & .RIA_Name & vbCrLf & _
                            "AgentState: " & .AgentState & vbCrLf & _
                            "SoftwareVersion: " & My.Settings.SoftwareVersion & vbCrLf & _
                            "AssemblyVersion: " & Globals.GetAssemblyVersion() & vbCrLf & _
                            "DB_VERSION: " & Globals.DB_VERSION & vbCrLf & _
                            "UniqComputerId: " & .UniqComputerId & vbCrLf & _
                            "WhenSentUtc: " & Now.ToUniversalTime() & vbCrLf & _
                            ""

                password = "SMTP_PASSWORD_PLACEHOLDER"
                message.BodyEncoding = System.Text.Encoding.UTF8
                message.Subject = "RetireNowRegistration: " & WhySend.ToString()
                message.SubjectEncoding = System.Text.Encoding.UTF8
                message.Body = body
                AddHandler smtpClient.SendCompleted, AddressOf SendCompletedCallback
                smtpClient.EnableSsl = False
                smtpClient.UseDefaultCredentials = False
                ' These assignments replace the server and port given to the constructor, and SSL
                ' is turned back on after the earlier False. As a result, the message goes out on
                ' port 587 over SSL using the credential below.
                smtpClient.Port = 587
                smtpClient.Host = "smtp.office365.com"
                smtpClient.EnableSsl = True

                Dim theCredential As New System.Net.NetworkCredential(LoginName, password)
                smtpClient.Credentials = theCredential


                ' The attempt date is stamped on each call only while no successful send has been
                ' recorded on this object.
                If (Not TheRegistrationInfo.RegistrationEmailSuccessfullySent) Then
                    TheRegistrationInfo.RegistrationEmailAttemptDate = Now()
                End If

                ' SendAsync returns at once, and SendCompletedCallback handles the outcome.
                smtpClient.SendAsync(message, Nothing)

            End With
        End Sub
    End Class
End Namespace
