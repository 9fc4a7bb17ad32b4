using System;

namespace SolraDex.AlyCE.Common.Entities
{
    /// <summary>
    /// Activation names read from a type.
    /// </summary>
    public static class TypeExtensionActivationInfo
    {
        /// <summary>
        /// The simple name of the type's assembly, e.g. "X.Biz.Sales" for X.Biz.Sales.OrderBiz.
        /// </summary>
        public static string ExtractPartialAssemblyName(Type type)
        {
            if (type == null) throw new ArgumentNullException("type");
            return type.Assembly.GetName().Name;
        }
    }
}
