using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Entity for the user id service.
    /// Identifies a user returned by a user list.
    /// </summary>
    [Serializable()]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("UserId")]
    [XmlInclude(typeof(UserEntity))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class UserIdEntity : ValnetiaEntity, IUserIdEntity
    {
		string email;
        /// <summary>User email</summary>
		[ServicePropertyInfos(Order = 1)]
        public string Email { 
			get { return email; } 
			set { email = value; }
		}

        /// <summary>
        /// Internal, so instances are created inside this assembly or by serializers that can reach
        /// non-public constructors.
        /// </summary>
        internal UserIdEntity() { }
    }
}
