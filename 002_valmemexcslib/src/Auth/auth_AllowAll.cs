/*
 * Answers every authorization call with success and no network contact: each request gets the same
 * full, tabs-enabled licence, the server reports up and every ping succeeds.
 */
using System;

namespace valmemex.cslib.Auth
{
    //====================================================
    // CLASS: Authorization "allow all" API
    //====================================================
    public class Auth_AllowAll : IAuthAPI
    {
        public Auth_AllowAll()
        {
        }


        //----------------------------------------------------
        public AuthResponse IsUserAuthorizedRequest(AuthRequest MyAuthRequest)
        {
            // The request is not read; the reply is built from constants, so every caller gets an
            // identical response.
            AuthResponse response = new AuthResponse();
            response.AuthResult = EAuthResult.LicenceAuthorized;
            // The good-until value is this fixed date, not computed from the current time.
            response.GoodUntilDateTime = new DateTime(2020, 2, 19);
            response.LicenceType = ELicenceType.Full;
            response.NextAuthIntervalInSec = 24 * 60 * 60; // 1 day
            response.TabsEnabled = true;

            return response;
        }

        //----------------------------------------------------
        public EAuthResult IsAuthServerUp()
        {
            return EAuthResult.HostIsUp;
        }

        //----------------------------------------------------
        public bool Ping(string host)
        {
            return true;
        }

        public string GetConnectionInfoDebugString()
        {
            return "URL: AllowAllAuth";
        }
    }
    //====================================================
}
