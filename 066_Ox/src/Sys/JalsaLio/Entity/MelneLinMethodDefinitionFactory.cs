/*
 * Creates one MelneLinMethodDefinition from an IOxIdMethodInfo; MelneLinDefinition reaches it
 * through EntitySecurityFactories when building its method list.
 */
using System;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    internal sealed class MelneLinMethodDefinitionFactory : AbstractEntityFactory<IMelneLinMethodDefinition>, IMelneLinMethodDefinitionFactory
    {
        #region IMelneLinMethodDefinitionFactory Membres

        public IMelneLinMethodDefinition NewWSMethodDefinition(IOxIdMethodInfo idMethodInfo)
        {
            return new MelneLinMethodDefinition(idMethodInfo);
        }
        #endregion
    }
}
