/*
 * Describes one entity property backed by a single table column and derives its .NET type name,
 * length limits, mandatory flag and a numeric GEType from the column's FieldFeatures. The
 * constructor does all derivation once: it copies the primary-key flag, then runs MapMandatory,
 * MapTypeAndLength and MapDBTypeToGEType in that order. An unsupported DBTypeName therefore throws
 * InvalidOperationException from MapTypeAndLength before the GEType step. Equality by property
 * name is what EntityDefinition.AddElement uses to detect duplicates.
 */
using System;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
	/// <summary>
	/// Elemento di un'entità, 
	/// possiede uno e un solo mapping a livello di tabelle e di colonne
	/// </summary>
	public class EntityElement
	{
		/// <summary>
		/// Both arguments are checked first because every later step reads Mapping.Features or the
		/// property name.
		/// </summary>
		public EntityElement(string propertyName, EntityElementMapping mapping) {
            if (string.IsNullOrEmpty(propertyName))
				throw new ArgumentNullException("propertyName");
            if (mapping == null) 
                throw new ArgumentNullException("mapping");

			PropertyName = propertyName;
			Mapping = mapping;

            IsPrimaryKey = Mapping.Features.PrimaryKey;

            MapMandatory();
            MapTypeAndLength();

            // MapDBTypeToGEType reads mPropertyName, so PropertyName must already be assigned
            // above.
            GEType = MapDBTypeToGEType();
        }

        private string mPropertyName;
        public string PropertyName
        {
			get { return mPropertyName; }
            set { mPropertyName = value; }
		}

		public string PropertyType { get; protected set; }

		public bool Mandatory { get; protected set; }

        public bool IsPrimaryKey { get; set; }

        private EntityDefinition _parent;

        public EntityDefinition Parent {
            get { return _parent; }
            // Only code in this assembly can assign Parent; EntityDefinition.AddElement does so
            // when the element is added.
            internal set { _parent = value; }
        }

        private EntityElementMapping _mapping;
		public EntityElementMapping Mapping {
			get { return _mapping; }
			protected set { _mapping = value; }
		}

		public int? MaxLength { get; set; }

		public int? Precision { get; set; }

		public int? Scale { get; set; }

        public int GEType { get; protected set; }

        /// <summary>
        /// Set to 0 only for row-version columns by MapMandatory; null for every other column.
        /// </summary>
        public int? ConcurencyStrategy { get; protected set; }

		public object DefaultValue { get; set; }
        

        private void MapMandatory()
        {
            // A row-version column (type timestamp with rowversion in its name) is never
            // mandatory, whatever its Nullable flag; other columns are mandatory exactly when not
            // nullable.
            if (Mapping.IsRowVersion()) {
                Mandatory = false;
                ConcurencyStrategy = 0; //optimistic
            } else
                Mandatory = !Mapping.Features.Nullable;
        }

        private void MapTypeAndLength()
        {

            // Matching is exact and case-sensitive, so TIMESTAMP or Int falls to the default
            // branch and throws. Precision and scale are short values in FieldFeatures and widen
            // to the nullable ints.
            switch (Mapping.Features.DBTypeName)
            {
                case "tinyint":
                    PropertyType = "System.Byte";
                    Scale = 0;
                    // For integer types the column precision is stored as MaxLength and Scale is
                    // fixed at 0; e.g. an int column with precision 10 gets MaxLength 10 and Scale
                    // 0.
                    MaxLength = Mapping.Features.Precision;
                    break;

                case "smallint":
                    PropertyType = "System.Int16";
                    Scale = 0;
                    MaxLength = Mapping.Features.Precision;
                    break;

                case "int":
                    PropertyType = "System.Int32";
                    Scale = 0;
                    MaxLength = Mapping.Features.Precision;
                    break;

                case "bigint":
                    PropertyType = "System.Int64";
                    Scale = 0;
                    MaxLength = Mapping.Features.Precision;
                    break;

                case "decimal":
                case "numeric":
                    PropertyType = "System.Decimal";
                    Scale = Mapping.Features.Scale;
                    MaxLength = Mapping.Features.Precision;
                    break;

                // float and double keep both the column scale and precision, as decimal does.
                case "float":
                case "double":
                    PropertyType = "System.Double";
                    Scale = Mapping.Features.Scale;
                    MaxLength = Mapping.Features.Precision;
                    break;

                // Date, guid, bit, image and large text types carry no length or scale, so both
                // are cleared to null.
                case "datetime":
                case "datetime2":
                case "smalldatetime":
                    PropertyType = "System.DateTime";
                    MaxLength = null;
                    Scale = null;
                    break;

                case "uniqueidentifier":
                    PropertyType = "System.Guid";
                    MaxLength = null;
                    Scale = null;
                    break;

                case "bit":
                    PropertyType = "System.Boolean";
                    MaxLength = null;
                    Scale = null;
                    break;

                case "image":
                    PropertyType = "System.Byte[]";
                    MaxLength = null;
                    Scale = null;
                    break;
                case "xml":
                case "text":
                case "ntext":
                    PropertyType = "System.String";
                    
                    MaxLength = null;
                    Scale = null;
                    break;

                // A row-version column lands here too, as a byte array with the column's
                // MaxLength.
                case "binary":
                case "varbinary":
                case "timestamp":
                case "sql_variant":
                    PropertyType = "System.Byte[]";
                    
                    MaxLength = Mapping.Features.MaxLength;
                    Scale = null;
                    break;

                case "nvarchar":
                case "nchar":
                case "varchar":
                case "char":
                    PropertyType = "System.String";
                  
                    // Capped at 4000: nvarchar(50) keeps 50, varchar(8000) becomes 4000, and a
                    // negative length passes through unchanged because Math.Min keeps the smaller
                    // value.
                    MaxLength = Math.Min(4000, Mapping.Features.MaxLength);
                    Scale = null;
                    break;

                default:
                    throw new InvalidOperationException("Unsupported SQL type: '" + Mapping.Features.DBTypeName + "'");
            }
        }

        private int MapDBTypeToGEType()
        {
            int typeGE;
            // Each type handled by MapTypeAndLength maps to one code here, and related types share
            // a code; e.g. every integer, decimal and floating type gets 2.
            switch(Mapping.Features.DBTypeName) {
                    case "tinyint":
                    case "decimal":
                    case "int":
                    case "bigint":
                    case "smallint":
                    case "float":
                    case "double":
                    case "numeric":
                    typeGE = 2;
                    break;
                
                case "bit":
                    typeGE = 103;
                    break;
                
                case "datetime":
                case "datetime2":
                case "smalldatetime":
                    typeGE = 4;
                    break;
                
                case "uniqueidentifier":
                    typeGE = 111;
                    break;
                
                case "binary":
                case "varbinary":
                case "timestamp":
                case "sql_variant":
                case "image":
                    typeGE = 105;
                    break;
                
                case "nvarchar":
                case "varchar":
                case "nchar":
                case "char":
                case "xml":
                case "text":
                case "ntext":
                typeGE = 0;
                    break;
                
                default:
                    throw new InvalidOperationException("Unsupported GEType: '" + Mapping.Features.DBTypeName + "'");
            }

            //Pezza per problematiche presenti nell'inglobamento dello script
            var prop = mPropertyName.ToLower();
            // The lowercased property name is tested for each substring in turn, and the first
            // match replaces the type-based code whatever the column type; e.g. a property
            // containing DittaCG18 gets 25 even if its column is int.
            if (prop.Contains("dittacg18"))
                typeGE = 25;
            else if (prop.Contains("idmediacg99"))
                typeGE = 24;
            else if (prop.Contains("opzionemg5e"))
                typeGE = 26;

            return typeGE;
        }

		public override string ToString() {
			return PropertyName;
		}

		/// <summary>
		/// Compares only PropertyName, case-sensitively; EntityDefinition.AddElement uses this
		/// through List.Contains to spot duplicate names.
		/// </summary>
		public override bool Equals(object obj) {
			if(ReferenceEquals(null, obj) || GetType() != obj.GetType()) {
				return false;
			} else {
				var that = (EntityElement)obj;
				return PropertyName.Equals(that.PropertyName);
			}
		}

		public override int GetHashCode() {
			return PropertyName.GetHashCode();
		}
	}
}
