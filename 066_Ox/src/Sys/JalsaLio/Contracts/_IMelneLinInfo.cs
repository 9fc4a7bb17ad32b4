using System;
using System.Reflection;
using Ox.Framework.Sys.LogManager;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Informations sur le web services
    /// </summary>
    public interface _IMelneLinInfo : IDisposable
    {
        /// <summary>
        /// True when calls to this service or assembly are to be logged.
        /// </summary>
        bool EnabledLog
        {
            get;
        }
        /// <summary>
        /// Condition d'access public est positionnée sur true
        /// </summary>
        bool Public
        {
            // Public differs from AllAccess: one marks public access, the other opens access to
            // every identity.
            get;
        }
        /// <summary>
        /// Le nom du webservice
        /// </summary>
        string Name { get;}
        /// <summary>
        /// Accès autorisé à tous
        /// </summary>
        bool AllAccess
        {
            // When true, access is granted without checking the identity's rights.
            get;
        }
        /// <summary>
        ///Le numero se version du webservice
        /// </summary>
        Version Version
        {
            // Typed version, whereas definitions carry the version as a string.
            get;
        }
    }
    /// <summary>
    /// Information sur le membre 
    /// </summary>
    public interface _IMelneLinMemberInfo: _IMelneLinInfo, IDisposable
    {
        /// <summary>
        /// Le membre info référencer
        /// </summary>
        MemberInfo MemberInfo {get;}
       
    }
}
