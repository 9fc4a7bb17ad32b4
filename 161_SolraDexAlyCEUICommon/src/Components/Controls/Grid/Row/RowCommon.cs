using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row
{
    /// <summary>
    /// A common classe that implements basic startup methods for all Grid row.
    /// </summary>
    public abstract class RowCommon : IRow, IGetPropertyValue, IRowSet, IEquatable<RowCommon>
    {
        #region Properties

        /// <summary>
        /// Logger
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Gets the identifier.
        /// </summary>
        /// <value>The identifier.</value>
        public long Id { get; private set; }

        /// <summary>
        /// Gets the level.
        /// </summary>
        /// <value>The level.</value>
        public int Level { get; private set; }

        /// <summary>
        /// Gets the field grouping.
        /// </summary>
        /// <value>The field grouping.</value>
        public string FieldGrouping { get; private set; }

        /// <summary>
        /// Gets or sets the children rows.
        /// </summary>
        /// <value>The children.</value>
        public virtual IList<IRow> Children { get; set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="RowCommon"/> class.
        /// </summary>
        /// <param name="id">The id.</param>
        /// <param name="level">The level.</param>
        /// <param name="fieldGrouping">The field grouping.</param>
        protected RowCommon(long id, int level = 0, string fieldGrouping = "")
        {
            // A row starts with the given identity and nesting level. IRowSet can later replace
            // both, so neither is fixed after construction.
            Id = id; 
            Level = level;
            // A null or empty grouping field makes GetGroupText return an empty string, whatever
            // the children are.
            FieldGrouping = fieldGrouping;
        }

        #endregion

        #region Public

        /// <summary>
        /// Gets the value of the specified field.
        /// </summary>
        /// <param name="fieldName">The name of the field.</param>
        /// <returns>The value.</returns>
        public abstract object GetValueByField(string fieldName);

        /// <summary>
        /// Gets the value of the specified column.
        /// </summary>
        /// <param name="colonna">The column.</param>
        /// <returns>The columnd value.</returns>
        /// <exception cref="ArgumentNullException">Colonna is null.</exception>
        public object GetValueByColumn(ICol colonna)
        {
            if (colonna == null)
            {
                throw new ArgumentNullException("colonna");
            }

            // The value comes from the column's FieldName, so two columns bound to the same field
            // read the same value.
            return GetValueByField(colonna.FieldName);
        }

        /// <summary>
        /// Gets the display value of the specified column.
        /// </summary>
        /// <param name="colonna">The column.</param>
        /// <returns>The column display value.</returns>
        /// <exception cref="System.ArgumentNullException">Colonna is null.</exception>
        public string GetDisplayValue(ICol colonna)
        {
            if (colonna == null)
            {
                throw new ArgumentNullException("colonna");
            }

            // A column's Convert delegate overrides all the built-in formatting below, including
            // the null, boolean and lookup handling.
            if (colonna.Convert != null)
            {
                return colonna.Convert(this, colonna);
            }

            object columnValue = GetValueByColumn(colonna);
            if (columnValue == null)
            {
                return string.Empty;
            }

            // Booleans are shown as "1" or "0", never as the "True"/"False" text that ToString
            // would give.
            if (columnValue is bool)
            {
                return (bool)columnValue ? "1" : "0";
            }

            string displayValue = columnValue.ToString();

            // For lookup columns, the raw value's text is the key into Values. For example, value
            // 3 with Values {"3": "Open"} shows "Open". A missing key leaves the raw text
            // unchanged.
            if (colonna.ColType == TMSGrid.ColumnType.Lookup && colonna.Values != null)
            {
                // lavoro con le lookups
                if (colonna.Values.ContainsKey(displayValue))
                {
                    displayValue = colonna.Values[displayValue];
                }
            }

            return displayValue;
        }

        /// <summary>
        /// Determines whether the specified row is grouping or not.
        /// </summary>
        /// <returns>
        /// 	<c>true</c> if the specified row is grouping; otherwise, <c>false</c>.
        /// </returns>
        public virtual bool IsGrouping()
        {
            // A row is a group header only when it has at least one child. A null list and an
            // empty list both mean a plain row.
            return Children != null && Children.Any();
        }

        /// <summary>
        /// Gets the displayed group text.
        /// </summary>
        /// <param name="col">The column.</param>
        /// <returns>The display string.</returns>
        public virtual string GetGroupText(ICol col)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            // This check runs before Children is read, so rows without a grouping field never
            // touch their child list.
            if (string.IsNullOrEmpty(FieldGrouping))
            {
                return string.Empty;
            }

            // The header pairs the display value with the child count. For example, "Open" and 4
            // children give "Open : 4".
            object valueGrouping = GetDisplayValue(col);
            long countItem = Children.Count;
            // Only a Convert delegate can make the display value null here. In that case the
            // header shows just the count.
            if (valueGrouping != null)
            {
                return string.Format(@"{0} : {1}", valueGrouping, countItem);
            }

            return countItem.ToString();
        }

        #endregion

        #region IGetPropertyValue 

        /// <summary>
        /// Gets the property value.
        /// </summary>
        /// <param name="propertyName">The name of the property.</param>
        /// <returns>The property value.</returns>
        public object GetPropertyValue(string propertyName)
        {
            return GetValueByField(propertyName);
        }

        #endregion

        #region Override public

        /// <summary>
        /// Returns a <see cref="System.String" /> that represents this instance.
        /// </summary>
        /// <returns>
        /// A <see cref="System.String" /> that represents this instance.
        /// </returns>
        public override string ToString()
        {
            return
                string.Format(
                    "ID:{0}, IsGrouping:{1}, FieldGroup:{2}, Children:{3}, Level:{4}",
                    Id,
                    IsGrouping(),
                    FieldGrouping,
                    Children != null ? Children.Count : 0,
                    Level);
        }

        /// <summary>
        /// Determines the equality of the current objects with the specified objects types checking their reference.
        /// </summary>
        /// <param name="other">The other.</param>
        /// <returns><c>true</c> if the specified objects are equal; otherwise, <c>false</c>.</returns>
        public bool Equals(RowCommon other)
        {
            // Equality is by reference only: two distinct rows with the same Id are not equal.
            return ReferenceEquals(this, other);
        }

        /// <summary>
        /// Determines whether the specified <see cref="object" />, is equal to this instance.
        /// </summary>
        /// <param name="obj">The <see cref="object" /> to compare with this instance.</param>
        /// <returns><c>true</c> if the specified <see cref="object" /> is equal to this instance; otherwise, <c>false</c>.</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != GetType())
            {
                return false;
            }

            return Equals((RowCommon)obj);
        }

        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        /// <returns>A hash code for this instance, suitable for use in hashing algorithms and data structures like a hash table.</returns>
        public override int GetHashCode()
        {
            // The hash is taken from Id, so equal rows (the same instance) always hash alike.
            // Changing Id through IRowSet changes the hash, so a row should not be re-identified
            // while it is held in a hashed collection.
            return Id.GetHashCode();
        }

        #endregion

        #region Operator

        /// <summary>
        /// Compare the objects types for equality.
        /// </summary>
        /// <param name="left">The left.</param>
        /// <param name="right">The right.</param>
        /// <returns>The <see cref="bool" /> result.</returns>
        public static bool operator ==(RowCommon left, RowCommon right)
        {
            // The static object.Equals handles nulls first: two nulls are equal, and null against
            // a row is not. Only then does it call the virtual Equals.
            return Equals(left, right);
        }

        /// <summary>
        /// Compare the objects types for inequality.
        /// </summary>
        /// <param name="left">The left.</param>
        /// <param name="right">The right.</param>
        /// <returns>The <see cref="bool" /> result.</returns>
        public static bool operator !=(RowCommon left, RowCommon right)
        {
            return !Equals(left, right);
        }

        #endregion

        #region IRowSet

        /// <summary>
        /// Level and Id have private setters. This explicit interface is the only way to change
        /// them from outside the class.
        /// </summary>
        void IRowSet.SetLevel(int level)
        {
            Level = level;
        }

        void IRowSet.SetId(long id)
        {
            Id = id;
        }

        public abstract void SetDataByColumn(ICol col, object value);

        public abstract object GetContent(); 
        #endregion
    }
}
