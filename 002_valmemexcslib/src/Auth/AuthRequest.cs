/*
 * Holds the two values sent when asking whether a user is authorized, copied from an AuthInfo when
 * the request is built.
 */
using System;

namespace valmemex.cslib.Auth
{
    //====================================================
    // CLASS: Auth request
    //====================================================
    public class AuthRequest
    {
        public String Email { get; set; }
        public String UniqComputerId { get; set; }

        public AuthRequest(AuthInfo TheAuthInfo)
        {
            // A null TheAuthInfo throws here.
            this.Email = TheAuthInfo.Email;
            this.UniqComputerId = TheAuthInfo.UniqComputerId;
        }
    }
    //====================================================
}
