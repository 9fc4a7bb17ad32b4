// Written from the callers in this part (the original file is missing): the base classes of the
// entities that the services send and receive.
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>An entity with no identifier of its own.</summary>
    [Serializable]
    [XmlType(IncludeInSchema = false)]
    public abstract class BaseEntity : OxObject, IEntity
    {
        protected BaseEntity()
        {
        }
    }

    /// <summary>An entity that carries the internal identifier of the service (OxId).</summary>
    [Serializable]
    [XmlType(IncludeInSchema = false)]
    public abstract class ValnetiaEntity : BaseEntity, IValnetiaEntity
    {
        private int? oxId;

        protected ValnetiaEntity()
        {
        }

        /// <summary>A copy of the identifier of the entity.</summary>
        protected ValnetiaEntity(IValnetiaEntity entity)
        {
            if (entity != null)
                oxId = entity.OxId;
        }

        /// <summary>The internal identifier; null or 0 when the entity is not stored yet.</summary>
        [XmlElement(ElementName = "OxID")]
        public virtual int? OxId
        {
            get { return oxId; }
            set { oxId = value; }
        }
    }
}
