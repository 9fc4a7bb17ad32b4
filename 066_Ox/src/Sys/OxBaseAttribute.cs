using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys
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
