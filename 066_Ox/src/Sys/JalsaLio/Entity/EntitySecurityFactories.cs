/*
 * Shared access point for the security entity factories and the default security environment. Each
 * is created once by a static readonly initialiser, and every getter returns that same instance.
 * OxAccessRights and MelneLinDefinition reach the environment and the definition factories through
 * these properties.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    public static class EntitySecurityFactories
    {
        public static IMelneLinSecurityEnvironment WSEnvironment
        {
            get { return EntitySecurityFactories._WSEnvironment; }
        }

        public static IMelneLinMethodDefinitionFactory WSMethodDefinitionFactory
        {
            get { return EntitySecurityFactories._WSMethodDefinitionFactory; }
        }

        public static IMelneLinDefinitionFactory WSDefinitionFactory
        {
            get { return EntitySecurityFactories._WSDefinitionFactory; }
        }

        public static IOxAccessRightsFactory AccessRightsFactory
        {
            get { return EntitySecurityFactories._AccessRightsFactory; }
        }

        public static IAccountPropertiesFactory AccountPropertiesFactory
        {
            get { return EntitySecurityFactories._AccountPropertiesFactory; }
        }
        
        public static IAccountSettingFactory AccountSettingFactory
        {
            get { return EntitySecurityFactories._AccountSettingFactory; }
        }

        /// <summary>
        /// Static initialisers run in the order written. A constructor here that read one of these
        /// properties would therefore see null for any field declared below it, such as
        /// _WSEnvironment.
        /// </summary>
        private static readonly IAccountSettingFactory _AccountSettingFactory = new AccountSettingFactory();
        private static readonly IAccountPropertiesFactory _AccountPropertiesFactory = new AccountPropertiesFactory();
        private static readonly IOxAccessRightsFactory _AccessRightsFactory = new OxAccessRightsFactory();
        private static readonly IMelneLinDefinitionFactory _WSDefinitionFactory = new MelneLinDefinitionFactory();
        private static readonly IMelneLinMethodDefinitionFactory _WSMethodDefinitionFactory = new MelneLinMethodDefinitionFactory();
        private static readonly IMelneLinSecurityEnvironment _WSEnvironment = new _DefaultWSSecurityEnvironment();
    }
}
