using Fennorix.Framework.Sys;
using Fennorix.Framework.Sys.Interfaces;
using Fennorix.Framework.Sys.Utils;

namespace Fennorix.Sys
{
    /// <summary>Représente un attribut avec ou sans pramètres.</summary>
    public abstract class OxBaseAttribute : PRISATROBaseAttribute, IOxBaseAttribute
    {
        /// <summary>
        /// Exists only to give derived attributes the base and interface.
        /// </summary>
        protected OxBaseAttribute()
        {
        }
    }
}
