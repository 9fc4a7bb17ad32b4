/*
 * Creates OxAccessRights by copying an existing rights object or by computing rights for an
 * identity. The computation uses either a given security environment or, in the identity-only
 * overload, the shared EntitySecurityFactories.WSEnvironment.
 */
using System;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    internal sealed class OxAccessRightsFactory : AbstractEntityFactory<IOxAccessRights>, IOxAccessRightsFactory
    {

        #region IOxAccessRightsFactory Membres

        public IOxAccessRights NewAccessRights(IOxAccessRights accessRights)
        {
            return new OxAccessRights(accessRights);
        }
            
        public IOxAccessRights NewAccessRights(IWSIdentity identity)
        {
            return new OxAccessRights(identity);
        }

        public IOxAccessRights NewAccessRights(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity)
        {
            return new OxAccessRights(wsEnvironment, identity);
        }


        #endregion
    }
}
