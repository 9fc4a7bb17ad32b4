/*
 * Creates MelneLinDefinition objects for the three constructor shapes: service infos with their
 * own method list, service infos with a chosen method list, or an existing header with ready
 * method definitions.
 */
using System;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    internal sealed class MelneLinDefinitionFactory : AbstractEntityFactory<IMelneLinDefinition>, IMelneLinDefinitionFactory
    {
        #region IMelneLinDefinitionFactory Membres

        /// <summary>
        /// Uses wsInfos.IdMethods, so the public-method filter applies to every method of the
        /// service.
        /// </summary>
        public IMelneLinDefinition NewWSDefinition(IMelneLinInfos wsInfos)
        {
            return new MelneLinDefinition(wsInfos);
        }

        public IMelneLinDefinition NewWSDefinition(IMelneLinInfos wsInfos, IOxIdMethodInfo[] wsIdMethos)
        {
            return new MelneLinDefinition(wsInfos, wsIdMethos);
        }

        public IMelneLinDefinition NewWSDefinition(_IMelneLinDefintion header, IMelneLinMethodDefinition[] wsMethos)
        {
            return new MelneLinDefinition(header, wsMethos);
        }
        #endregion
    }
}
