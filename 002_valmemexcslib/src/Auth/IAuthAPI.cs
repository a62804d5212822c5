/*
 * Lets a caller ask a licence back-end whether a user is authorised and whether its server
 * answers, and get its connection details as debug text.
 */
using System;

namespace valmemex.cslib.Auth
{
    //====================================================
    // INTERFACE: a licence back-end
    //====================================================
    public interface IAuthAPI
    {
        AuthResponse IsUserAuthorizedRequest(AuthRequest MyAuthRequest);
        string GetConnectionInfoDebugString();
        EAuthResult IsAuthServerUp();
    }
    //====================================================
}
