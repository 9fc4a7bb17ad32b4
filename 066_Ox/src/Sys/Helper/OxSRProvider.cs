using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.Interfaces.ComposantModel;
using Ox.Framework.Sys.ComposantModel;

namespace Ox.Sys.Helper
{
    /// <summary>
    /// Le contrat d'interface de la ressource qui détient les messages d'enumération lors de l'appel à <see cref="EnumUtils.Localizer"/>
    /// </summary>
    [Serializable]
    internal sealed class OxSRProvider : PRISATROAbstractSRProvider
    {
        #region IITCSRProvider membres

        /// <see cref="IITCSRProvider.SR"/>
        public override System.Resources.ResourceManager SR
        {
            // Enum messages come from the same resource manager as the service messages.
            get { return Ox.Sys.JalsaLio.Ressources.SR.ResourceManager; }
        }

        #endregion
    }

}
