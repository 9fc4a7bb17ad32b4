/*
 * Holds one reverse-engineered entity: its name, descriptive settings and the EntityElement items
 * mapped to table columns. Every element enters through AddElement, which sets its Parent to this
 * entity and renames it when its property name collides with an element already present. The
 * constructors also rename an element that shares the entity's name. Equality and hashing use only
 * the entity name.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
	/// <summary>
	/// Definizione di un'entità, 
	/// Rappresenta l'elemento centrale del Reverse Engineering Map Module.
	/// </summary>
	public class EntityDefinition
	{
        /// <summary>
        /// Assigned only by the three-argument constructor; with the other constructors it stays
        /// null.
        /// </summary>
        public IList<string> FieldList { get; set; }

		public EntityDefinition(string entityName) {
			if (entityName == null) throw new ArgumentNullException(entityName);
			mEntityName = entityName;
            //default
            EntityType = BaseEntityType.BaseEntity;
		}

        public EntityDefinition(string entityName, IEnumerable<EntityElement> elements)
            : this(entityName) {
            // Example: for entity Articolo, an element whose property is also named Articolo and
            // maps field AR_ARTICOLO is added as AR_ARTICOLO; the name comparison is
            // case-sensitive.
            foreach (EntityElement item in elements) {
                //devo cambiare il nome della proprietà nel tipo del dominio.. quindi sovrascrivere il nome della proprietà con il nome del field
                if (item.PropertyName.Equals(entityName))
                    item.PropertyName = item.Mapping.FieldName;

                AddElement(item);
            }
        }

        public EntityDefinition(string entityName, IEnumerable<EntityElement> elements, IList<string> fieldList)
            : this(entityName, elements) {

            FieldList = fieldList;
        }


        private string mEntityName;
		public string EntityName { 
			get { return mEntityName; }
			protected set { mEntityName = value; }
		}

        public string BizName { get; set; }

		public string Group { get; set; }

		public string Component { get; set; }

        public byte CustomizationLevel { get; set; }

        public BaseEntityType EntityType { get; set; }

        public bool IsRoot { get; set; }

        public object ServiceName { get; set; }

        public object ContractName { get; set; }

		private List<EntityElement> elements = new List<EntityElement>();
		public IEnumerable<EntityElement> Elements {
			get { return elements; }
		}

        
		/// <summary>
		/// Filtered lazily, so each enumeration reflects the elements present at that moment.
		/// </summary>
		public IEnumerable<EntityElement> Identity {
			get { return elements.Where(i => i.IsPrimaryKey); }
		}

		public void AddElement(EntityElement element) {
			if (element == null)
				throw new ArgumentNullException("element");
		    // Contains relies on EntityElement.Equals, which compares property names, so a second
		    // element named Codice mapped to field B_CODICE is renamed B_CODICE and still
		    // appended.
		    if (elements.Contains(element)) {
		        element.PropertyName = element.Mapping.FieldName;
		    }

			element.Parent = this;
			elements.Add(element);
		}

 		public bool RemoveElement(EntityElement element) {
			var ret = false;
            if (elements.Contains(element))
				ret = elements.Remove(element);
			return ret;
 		}

        public bool IsTheMappedTable(string tableName)
        {
            return elements.Exists(el => el.Mapping.TableName.Equals(tableName));
        }

        /// <summary>
        /// Returns the first element whose mapped field name matches exactly, or null when none
        /// does.
        /// </summary>
        public EntityElement FindMappedElement(string fieldName)
        {
            return elements.FirstOrDefault(el => el.Mapping.FieldName.Equals(fieldName));
        }

		public override string ToString() {
			return EntityName;
		}

		/// <summary>
		/// Two definitions are equal when they have the same runtime type and the same entity name,
		/// compared case-sensitively.
		/// </summary>
		public override bool Equals(object obj) {
			if (ReferenceEquals(null, obj) || GetType() != obj.GetType()) {
				return false;
			} else {
				var that = (EntityDefinition)obj;
				return EntityName.Equals(that.EntityName);
			}
		}

		public override int GetHashCode() {
			return EntityName.GetHashCode();
		}
	}
}
