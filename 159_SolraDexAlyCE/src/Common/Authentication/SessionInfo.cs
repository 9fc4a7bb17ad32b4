/*
 * Serializable session container that groups session data, the user account and the user
 * configuration, with reference tracking on. The interface view exposes the same three objects
 * under their interface types.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Environment;

namespace SolraDex.AlyCE.Common.Authentication
{
    [DataContract(IsReference = true)]
    public class SessionInfo : ISessionInfo
    {
        [DataMember]
        public SessionDataInfo SessionData { get; set; }

        [DataMember]
        public UserAccount UserAccountData { get; set; }

        [DataMember]
        public UserConfiguration UserConfigData { get; set; }

        /// <summary>
        /// Each part starts as an empty instance, so none of them is null.
        /// </summary>
        public SessionInfo()
        {
            SessionData = new SessionDataInfo();
            UserAccountData = new UserAccount();
            UserConfigData = new UserConfiguration();
        }

        /// <summary>
        /// Setting through the interface casts to the concrete type, so assigning any other
        /// implementation throws InvalidCastException.
        /// </summary>
        ISessionDataInfo ISessionInfo.SessionData
        {
            set { SessionData = (SessionDataInfo)value; }
            get { return SessionData; }
        }

        IUserAccount ISessionInfo.UserAccountData
        {
            set { UserAccountData = (UserAccount)value; }
            get { return UserAccountData; }
        }

        IUserConfiguration ISessionInfo.UserConfigData
        {
            set { UserConfigData = (UserConfiguration)value; }
            get { return UserConfigData; }
        }
    }
}
