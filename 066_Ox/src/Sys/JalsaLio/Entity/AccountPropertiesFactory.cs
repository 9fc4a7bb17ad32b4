/*
 * Creates OxAccountIdentityProperties objects, either from an identity alone or with an explicit
 * security environment. It exposes both paths through the base-class hooks InnerNewWSDataContext
 * and InnerNewWSDataContextArgs, which cast the result to IWSDataContext.
 */
using System;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    internal sealed class AccountPropertiesFactory : AbstractEntityContextFactory<IAccountIdentityProperties>, IAccountPropertiesFactory
    {

        #region Factory specifique
        public IAccountIdentityProperties NewAccountProperties(IWSIdentity identity)
        {
            return new OxAccountIdentityProperties(identity);
        }

        protected override IWSDataContext InnerNewWSDataContext(IWSIdentity identity)
        {
            return (IWSDataContext)NewAccountProperties(identity);
        }

        public IAccountIdentityProperties NewAccountProperties(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity)
        {
            return new OxAccountIdentityProperties(wsEnvironment, identity);
        }

        /// <summary>
        /// args[0] must be an IMelneLinSecurityEnvironment, or the cast throws.
        /// </summary>
        protected override IWSDataContext InnerNewWSDataContextArgs(IWSIdentity identity, object[] args)
        {
            // An empty args array throws IndexOutOfRangeException and a null one throws
            // NullReferenceException before anything is built; items after the first are ignored.
            return (IWSDataContext)NewAccountProperties((IMelneLinSecurityEnvironment)args[0], identity);
        }
        #endregion
    }
}
