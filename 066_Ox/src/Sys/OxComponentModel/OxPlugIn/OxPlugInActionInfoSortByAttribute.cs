/*
 * Attaches a sort handler type to a class, struct or assembly, and checks at construction that the
 * type implements IOxPlugInActionInfoSortBy.
 */
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>
    /// Defini une class qui trie les actions 
    /// </summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Assembly , Inherited = false, AllowMultiple=false)]
    [Obsolete]
    public class OxPlugInActionInfoSortByAttribute : OxBaseAttribute
    {
        private static readonly Type _TypeOfContractIOxPlugInActionInfoSortBy = typeof(IOxPlugInActionInfoSortBy);
        private Type typeOfSortHandler;

        public static Type TypeOfContractIOxPlugInActionInfoSortBy
        {
            get
            {
                return _TypeOfContractIOxPlugInActionInfoSortBy;
            }
        }

        /// <param name="typeOfSortHandler">La classe doit implementer IOxPlugInActionInfoSortBy</param>
        public OxPlugInActionInfoSortByAttribute( Type typeOfSortHandler )
        {
            // Attribute constructors run when the attribute is read by reflection, so a bad
            // handler type throws at lookup time, not at compile time. A null type gives a
            // null-argument error, and a type missing the contract gives an invalid-cast error
            // naming both types.
            if ( typeOfSortHandler == null )
            {
                throw new OxArgumentNullException("typeOfSortHandler");
            }
            if ( !typeOfSortHandler.CheckInterface(_TypeOfContractIOxPlugInActionInfoSortBy, false) )
            {
                throw new OxInvalidCastException(typeOfSortHandler.FullName + " not implemented " + _TypeOfContractIOxPlugInActionInfoSortBy.FullName );
            }
            this.typeOfSortHandler = typeOfSortHandler;
        }

        /// <summary>
        /// Always holds a type that passed the constructor checks.
        /// </summary>
        public Type TypeOfSortHandler
        {
            get
            {
                return this.typeOfSortHandler;
            }
        }
    }
}
