/*
 * Carries one reply of the licence service. For an authorised or expired licence it holds the end
 * date, type, next check interval and tabs flag; for a failure it holds an error code and message.
 * A reply that was never filled in reads as eUnknownError, the enum's zero value.
 */
using System;

namespace valmemex.cslib.Auth
{
    //====================================================
    // CLASS: one reply of the licence service
    //====================================================
    public class AuthResponse
    {
        public EAuthResult AuthResult { get; set; }
        public DateTime GoodUntilDateTime { get; set; }
        public ELicenceType LicenceType { get; set; }
        public int NextAuthIntervalInSec { get; set; }
        public bool TabsEnabled { get; set; }
        public int ResponseErrorCode { get; set; }
        public string ResponseErrorMessage { get; set; }

        public override string ToString()
        {
            return "AuthResult=" + AuthResult +
                   ", GoodUntilDateTime=" + GoodUntilDateTime +
                   ", LicenceType=" + LicenceType +
                   ", NextAuthIntervalInSec=" + NextAuthIntervalInSec +
                   ", TabsEnabled=" + TabsEnabled +
                   ", ResponseErrorCode=" + ResponseErrorCode +
                   ", ResponseErrorMessage=" + ResponseErrorMessage;
        }
    }
    //====================================================
}
