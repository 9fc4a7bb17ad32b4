/*
 * Per-session user settings (tenant, company, culture, working date, connection details and
 * permissions context), serialized by data contract with reference tracking. Members the
 * serializer does not recognize are kept as extension data. Clone makes a shallow copy, and
 * ToString gives a one-line summary.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Environment;

namespace SolraDex.AlyCE.Common.Authentication
{
    [DataContract(IsReference = true)]
    public class UserConfiguration : IUserConfiguration, ICloneable, IExtensibleDataObject
    {
        private ExtensionDataObject _extensionData;

        public UserConfiguration(AlyCECulture culture = null)
        {
            Culture = culture;
        }

        [DataMember]
        public SessionID IdSession { get; set; }

        [DataMember]
        public String TenantCode { get; set; }

        [DataMember]
        public String CompanyCode { get; set; }

        [DataMember]
        public AlyCECulture Culture { get; set; }

        [DataMember]
        public DateTime WorkingDate { get; set; }

        /// <summary>
        /// These are reachable only through IUserConfiguration, yet they are still serialized as
        /// data members.
        /// </summary>
        [DataMember]
        String IUserConfiguration.ConnectionStringName { get; set; }

        [DataMember]
        String IUserConfiguration.ConnectionString { get; set; }

        [DataMember]
        public Boolean IsMultiDb { get; set; }

        [DataMember]
        public String PermissionsContext { get; set; }

        /// <summary>
        /// The data contract serializer fills this with members it does not recognize, so they
        /// survive a round trip.
        /// </summary>
        public ExtensionDataObject ExtensionData
        {
            set { _extensionData = value; }
            get { return _extensionData; }
        }

        public override string ToString()
        {
            // A null session or culture prints as empty instead of throwing, and the connection
            // details are left out of the text.
            var usedSessionId = IdSession != null ? IdSession.Id : String.Empty;
            var usedCulture = Culture != null ? Culture.Name : String.Empty;

            return String.Format("IdSession {0} - TenantCode {1} - CompanyCode {2} - Culture {3} - WorkingDate {4} - PermissionContext {5}"
                , usedSessionId, TenantCode, CompanyCode, usedCulture, WorkingDate, PermissionsContext);
        }

        /// <summary>
        /// The copy shares the same SessionID, culture and extension data objects.
        /// </summary>
        public Object Clone()
        {
            return this.MemberwiseClone();
        }
    }
}
