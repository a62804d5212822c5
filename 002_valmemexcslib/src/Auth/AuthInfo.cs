/*
 * Holds the licence state kept as XML in the settings: the licensed email and computer id, the
 * licence's end date and type, and when the licence service must be asked again. Both date checks
 * compare against the local clock, DateTime.Now. A new instance keeps both dates at
 * DateTime.MinValue, so it counts as expired and as due for a callback.
 */
using System;

namespace valmemex.cslib.Auth
{
    //====================================================
    // CLASS: the stored licence state (XML in the settings)
    //====================================================
    public class AuthInfo
    {
        public string Email { get; set; }
        public string UniqComputerId { get; set; }
        public DateTime GoodUntilDateTime { get; set; }
        public ELicenceType LicenceType { get; set; }
        public int NextAuthIntervalInSec { get; set; }
        public DateTime NextAuthDateTime { get; set; }
        public int NumFailedAttemptsSinceLastAuth { get; set; }
        public bool TabsEnabled { get; set; }

        public AuthInfo()
        {
        }

        /// <summary>
        /// Dates stay at their defaults, so a new AuthInfo is expired and needs a server callback.
        /// </summary>
        public AuthInfo(string email, string uniqComputerId)
        {
            Email = email;
            UniqComputerId = uniqComputerId;
        }

        public bool IsAuthServerCallbackRequired()
        {
            // At equal times a callback is already due, while IsLicenseExpired uses > so that a
            // licence is still good at exactly GoodUntilDateTime.
            return DateTime.Now >= NextAuthDateTime;
        }

        public bool IsLicenseExpired()
        {
            return DateTime.Now > GoodUntilDateTime;
        }

        /// <summary>
        /// Read-only, so XmlSerializer leaves it out of the stored XML.
        /// </summary>
        public string AuthInfoForEndUser
        {
            get
            {
                // Any LicenceType other than Full shows as Trial. The validity date uses the
                // current culture's short date format, and the next check shows as a full date and
                // time.
                return "Licensed to Email : " + Email + Environment.NewLine +
                       "Licence type      : " + (LicenceType == ELicenceType.Full ? "Full" : "Trial") + Environment.NewLine +
                       "Valid until       : " + GoodUntilDateTime.ToShortDateString() + Environment.NewLine +
                       "Next check        : " + NextAuthDateTime;
            }
        }

        public override string ToString()
        {
            return "Email=" + Email +
                   ", UniqComputerId=" + UniqComputerId +
                   ", GoodUntilDateTime=" + GoodUntilDateTime +
                   ", LicenceType=" + LicenceType +
                   ", NextAuthIntervalInSec=" + NextAuthIntervalInSec +
                   ", NextAuthDateTime=" + NextAuthDateTime +
                   ", NumFailedAttemptsSinceLastAuth=" + NumFailedAttemptsSinceLastAuth +
                   ", TabsEnabled=" + TabsEnabled;
        }
    }
    //====================================================
}
