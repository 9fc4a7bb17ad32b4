namespace SolraDex.AlyCE.DomainModel
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.Serialization;

    /// <summary>
    /// Base of the generated entity keys. A key made from an entity (CreateKey(entity)) reads and
    /// writes its properties through that entity, its EntityOwner; a key made without one keeps
    /// its own values. Two keys are equal when they are of the same type and every key property
    /// holds an equal value, whatever their owners.
    /// </summary>
    [DataContract(IsReference = true)]
    public abstract class BaseKey : IEntityKey, ICloneable
    {
        protected BaseKey()
        {
        }

        protected BaseKey(IEntity currentEntity)
        {
            EntityOwner = currentEntity;
        }

        /// <summary>
        /// The entity the key belongs to, or null for a detached key.
        /// </summary>
        protected internal IEntity EntityOwner { get; private set; }

        /// <summary>
        /// The key properties: the public properties that the generated key classes declare.
        /// </summary>
        private IEnumerable<PropertyInfo> KeyProperties
        {
            get
            {
                return GetType()
                    .GetProperties(BindingFlags.Public | BindingFlags.Instance)
                    .Where(p => p.DeclaringType != typeof(BaseKey) && p.CanRead && p.GetIndexParameters().Length == 0)
                    .OrderBy(p => p.MetadataToken);
            }
        }

        public object GetPropertyValue(string propertyName)
        {
            return GetKeyProperty(propertyName).GetValue(this, null);
        }

        public void SetPropertyValue(string propertyName, object value)
        {
            GetKeyProperty(propertyName).SetValue(this, value, null);
        }

        private PropertyInfo GetKeyProperty(string propertyName)
        {
            var property = KeyProperties.SingleOrDefault(p => p.Name == propertyName);
            if (property == null)
            {
                throw new ArgumentException(string.Format("'{0}' is not a property of key {1}", propertyName, GetType().Name), "propertyName");
            }
            return property;
        }

        /// <summary>
        /// A detached copy holding the current values, so later changes of the owner do not reach it.
        /// </summary>
        public object Clone()
        {
            var clone = (BaseKey)Activator.CreateInstance(GetType(), true);
            foreach (var property in KeyProperties.Where(p => p.CanWrite))
            {
                property.SetValue(clone, property.GetValue(this, null), null);
            }
            return clone;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj)) return true;
            if (obj == null || obj.GetType() != GetType()) return false;
            return KeyProperties.All(p => Equals(p.GetValue(this, null), p.GetValue(obj, null)));
        }

        public override int GetHashCode()
        {
            var result = GetType().GetHashCode();
            foreach (var property in KeyProperties)
            {
                var value = property.GetValue(this, null);
                result = (result * 397) ^ (value != null ? value.GetHashCode() : 0);
            }
            return result;
        }

        /// <summary>
        /// Type name and key values, as "ContoPdcCGKey[Conto=0100000123, GruppoCg10=1]".
        /// </summary>
        public override string ToString()
        {
            return string.Format("{0}[{1}]", GetType().Name,
                string.Join(", ", KeyProperties.Select(p => p.Name + "=" + p.GetValue(this, null))));
        }
    }
}
