/*
 * Identifies the table and column behind an entity element and carries that column's
 * FieldFeatures, a struct of type name, sizes and flags. EntityElement reads the features to
 * derive its type and mandatory state. Two mappings are equal when both table and column names
 * match case-sensitively.
 */
using System;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
	/// <summary>
	/// Mapping di un elemento di un'entità
	/// </summary>
	public class EntityElementMapping
	{
		/// <summary>
		/// Names must be non-empty; features are stored as given, without checks.
		/// </summary>
		public EntityElementMapping(string tableName, string fieldName, FieldFeatures features) {
			if (string.IsNullOrEmpty(tableName)) throw new ArgumentNullException("tableName");
			if (string.IsNullOrEmpty(fieldName)) throw new ArgumentNullException("fieldName");

			TableName = tableName;
			FieldName = fieldName;
			Features = features;
		}

		public string TableName { get; protected set; }

		public string FieldName { get; protected set; }

		public FieldFeatures Features { get; protected set; }

        public int GetFieldStoredType() {
            if (Features.IsIdentity)
                return 1; //automatic
            else 
                return 0; //manual
        }

        public bool IsRowVersion()
        {
            // The type comparison ignores case and the field name is lowercased before the search,
            // so both TIMESTAMP with field RowVersion and timestamp with field ROWVERSION_X
            // qualify; a timestamp column without that text does not.
            if (string.Equals("timestamp", Features.DBTypeName, StringComparison.InvariantCultureIgnoreCase) && FieldName.ToLower().Contains("rowversion"))
                return true;

            return false;
        }

        /// <summary>
        /// Reports rowversion for those columns and the raw DBTypeName otherwise.
        /// </summary>
        public string ActualFieldTypeName {
            get {
                if (IsRowVersion())
                    return "rowversion";

                return Features.DBTypeName;
            }
        }
        
		public override string ToString() {
			return string.Format("{0}.{1}", TableName, FieldName);
		}

		public override bool Equals(object obj) {
            if (ReferenceEquals(null, obj) || GetType() != obj.GetType()) return false;
			var that = (EntityElementMapping)obj;
			return IsMapping(that.TableName, that.FieldName);
		}

		public bool IsMapping(string tableName, string fieldName) {
			return TableName.Equals(tableName) && FieldName.Equals(fieldName);
		}

		/// <summary>
		/// XOR of both name hashes, matching Equals, which compares both names.
		/// </summary>
		public override int GetHashCode() {
			return TableName.GetHashCode() ^ FieldName.GetHashCode();
		}

		public struct FieldFeatures
		{
			public string DBTypeName { get; set; }
			public short Scale { get; set; }
			public short Precision { get; set; }
			public int MaxLength { get; set; }
			public bool IsIdentity { get; set; }
			public bool Nullable { get; set; }
			public bool PrimaryKey { get; set; }

		    public override string ToString() {
				return DBTypeName;
			}

			public static readonly FieldFeatures Empty = new FieldFeatures {
				DBTypeName = "",
				IsIdentity = false,
				MaxLength = 0,
				Nullable = false,
				Precision = 0,
				PrimaryKey = false,
				Scale = 0
			};
		}

	}
}
