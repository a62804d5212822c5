using System;
using System.Xml.Serialization;

namespace valmemex.cslib.Auth
{
    /// <summary>
    /// Two names for one meaning share one value, so a reply means the same whichever file reads
    /// it. The default (0) is an error, never an authorisation.
    /// </summary>
    public enum EAuthResult
    {
        eUnknownError = 0,
        eAuthValid,
        LicenceAuthorized = eAuthValid,
        eAuthExpired,
        eUserNotFound,
        eNeverAuthorizedNoNetwork,
        eNeverAuthorizedNoServer,
        ZeroResultReturnedUseLastKnownAuthResult,
        AuthServerUp,
        HostIsUp = AuthServerUp,
        NoServiceConnectionPleaseTryAgainLater
    }

    /// <summary>
    /// The default (0) is Trial, so a never-verified licence is judged by its expiry only and gets
    /// no grace period. The alias is left out of the XML, which always says "Trial".
    /// </summary>
    public enum ELicenceType
    {
        Trial = 0,
        [XmlIgnore]
        eLicenceTypeTrial = Trial,
        Full
    }
}
