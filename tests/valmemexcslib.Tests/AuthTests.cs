using System;
using System.IO;
using System.Xml.Serialization;
using LicenceServer;
using valmemex.cslib.Auth;
using Xunit;

namespace valmemex.cslib.Tests
{
    public class AuthInfoTests
    {
        [Fact]
        public void NewAuthInfo_IsExpiredAndNeedsCallback()
        {
            var info = new AuthInfo("a@b.example", "001122AABBCC");
            Assert.True(info.IsLicenseExpired());
            Assert.True(info.IsAuthServerCallbackRequired());
            Assert.Equal(ELicenceType.Trial, info.LicenceType);
        }

        [Fact]
        public void AuthInfo_ValidUntilDatesPass()
        {
            var info = new AuthInfo { GoodUntilDateTime = DateTime.Now.AddDays(1), NextAuthDateTime = DateTime.Now.AddHours(1) };
            Assert.False(info.IsLicenseExpired());
            Assert.False(info.IsAuthServerCallbackRequired());
        }

        [Fact]
        public void AuthInfo_SurvivesTheSettingsXml()
        {
            var info = new AuthInfo("a@b.example", "id") { LicenceType = ELicenceType.Full, GoodUntilDateTime = DateTime.Now.AddDays(1) };
            var xml = new XmlSerializer(typeof(AuthInfo));
            var text = new StringWriter();
            xml.Serialize(text, info);
            var back = (AuthInfo)xml.Deserialize(new StringReader(text.ToString()));
            Assert.Equal(ELicenceType.Full, back.LicenceType);
            Assert.False(back.IsLicenseExpired());
            // The round trip must keep the licence type and dates, and write no element or
            // attribute named AuthInfoForEndUser.
            Assert.DoesNotContain("AuthInfoForEndUser", text.ToString());
        }

        [Fact]
        public void AliasNames_HaveOneMeaning()
        {
            Assert.Equal(EAuthResult.eAuthValid, EAuthResult.LicenceAuthorized);
            Assert.Equal(EAuthResult.AuthServerUp, EAuthResult.HostIsUp);
            Assert.Equal(ELicenceType.Trial, ELicenceType.eLicenceTypeTrial);
        }
    }

    // One class, so the two tests never run at the same time on the port.
    public class LicenceClientTests
    {
        /// <summary>
        /// Static and shared by both tests; only the server's answer differs between them.
        /// </summary>
        private static readonly AuthRequest Request = new AuthRequest(new AuthInfo("a@b.example", "001122AABBCC"));

        [Fact]
        public void StandIn_IsUpAndRefuses()
        {
            // Port 18765 rather than the default 8765; the debug string check below means the
            // client must be set up to look at this address.
            var server = new RefusingLicenceServer(18765);
            server.Start();
            try
            {
                var client = new Auth_InfusionSoft2();
                Assert.Contains("127.0.0.1:18765", client.GetConnectionInfoDebugString());
                Assert.Equal(EAuthResult.AuthServerUp, client.IsAuthServerUp());
                Assert.Equal(EAuthResult.eUserNotFound, client.IsUserAuthorizedRequest(Request).AuthResult);
            }
            finally
            {
                // Closing the listener makes GetContext throw, which ends the serving thread and
                // frees the port, so NoServer_IsNotUpAndNotAuthorised finds nothing listening.
                server.Stop();
            }
        }

        [Fact]
        public void NoServer_IsNotUpAndNotAuthorised()
        {
            // Nothing listens on the port, so the failed connection must map to these two results
            // rather than throw.
            var client = new Auth_InfusionSoft2();
            Assert.Equal(EAuthResult.NoServiceConnectionPleaseTryAgainLater, client.IsAuthServerUp());
            Assert.Equal(EAuthResult.eNeverAuthorizedNoServer, client.IsUserAuthorizedRequest(Request).AuthResult);
        }
    }
}
