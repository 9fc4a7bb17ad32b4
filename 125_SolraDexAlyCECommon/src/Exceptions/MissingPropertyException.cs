using System;

namespace SolraDex.AlyCE.Shared.Exceptions
{
    /// <summary>
    /// A property asked for by name that the type does not have (DTOUtils in 156, caught by the
    /// view models of 161).
    /// </summary>
    [Serializable()]
    public class MissingPropertyException : Exception
    {
        public MissingPropertyException(string typeName, string propertyName)
            : base(string.Format("Property '{0}' not found in type '{1}'", propertyName, typeName))
        {
        }
    }
}
