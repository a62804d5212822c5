/*
 * Carries a user's registration details, including EULA acceptance and the outcome of the
 * registration email, and derives the licensee's email and display name from them.
 */
using System;

namespace valmemex.cslib.Auth
{
    public class RegistrationInfo
    {
        public bool EULA_Accepted { get; set; }
        public string Email { get; set; }
        public string UniqComputerId { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }

        public String BrokerDealer { get; set; }
        public String RIA_Name { get; set; }
        public string AgentState { get; set; }

        public DateTime RegistrationEmailAttemptDate { get; set; }
        public bool RegistrationEmailSuccessfullySent { get; set; }


        public override string ToString()
        {
            string s = "EULA_Accepted=" + EULA_Accepted +
                       ", Email=" + Email +
                       ", UniqComputerId=" + UniqComputerId +
                       ", FirstName=" + FirstName +
                       ", LastName=" + LastName +
                       ", BrokerDealer=" + BrokerDealer +
                       ", RIA_Name=" + RIA_Name +
                       ", RegSent=" + RegistrationEmailSuccessfullySent +
                       ", RegAttemptDate=" + RegistrationEmailAttemptDate;
            return s;
        }


        public string GetLicencedToEmail()
        {
            // Throws if Email is null; otherwise returns it with surrounding whitespace removed.
            return this.Email.Trim();
        }

        public string GetLicencedToUserName()
        {
            // Null names concatenate as empty, so FirstName "Ann" with LastName null gives "Ann "
            // and then "Ann"; both null gives an empty string.
            return (FirstName + " " + LastName).Trim();
        }
    }
}
