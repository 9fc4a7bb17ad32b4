using System;
using System.Runtime.Serialization;
using System.Security.Principal;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// The account of the session's user. The session provider fills UserId, IsAdmin and
    /// UserGroup from FW07_APPUSER and clears the password once the account is checked.
    /// </summary>
    [DataContract(IsReference = true)]
    [KnownType(typeof(ApplicationGroup))]
    public class UserAccount : IUserAccount
    {
        public UserAccount()
        {
            UserGroup = ApplicationGroup.Empty;
        }

        [DataMember]
        public string UserName { get; set; }

        public string Password { get; set; }

        [DataMember]
        public bool IsAdmin { get; set; }

        [DataMember]
        public int UserId { get; set; }

        [DataMember]
        public IApplicationGroup UserGroup { get; set; }

        /// <summary>
        /// Authenticated once the account carries a user name.
        /// </summary>
        public IIdentity Identity
        {
            get { return new GenericIdentity(UserName ?? string.Empty, "AlyCE"); }
        }

        /// <summary>
        /// The role is the code of the user's group.
        /// </summary>
        public bool IsInRole(string role)
        {
            return UserGroup != null && string.Equals(UserGroup.Code, role, StringComparison.OrdinalIgnoreCase);
        }

        public object Clone()
        {
            return MemberwiseClone();
        }

        public override string ToString()
        {
            return string.Format("UserName {0} - UserId {1} - IsAdmin {2}", UserName, UserId, IsAdmin);
        }
    }
}
