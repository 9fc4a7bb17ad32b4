using System.Linq;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    internal static class EntityExtension
    {
        /// <summary>
        /// Get the property descriptor from the property name, using the actual type 
        /// </summary>
        /// <param name="entity"></param>
        /// <param name="propertyName"></param>
        /// <returns></returns>
        public static IPropertyDescriptor GetPropertyFromName(this IEntityDescriptor entity, string propertyName)
        {
            // SingleOrDefault throws if this entity lists the same property name twice; no match
            // yields null.
            var prop = entity.Properties.SingleOrDefault(p => p.PropertyName == propertyName);

            if (prop == null && entity.TypeInfoDescriptor.BaseEntityDescriptor != null)
            {
                // Walks up the base chain recursively, so a property on the derived entity hides a
                // same-named base one; null if no ancestor has it.
                return entity.TypeInfoDescriptor.BaseEntityDescriptor.GetPropertyFromName(propertyName);
            }
            return prop;
        }
    }
}
