/*
 * Pairs a database table name with an entity name and naming and customization metadata, and
 * defines identity by table name alone, so two pairs with different entity names still compare
 * equal. Subclasses can raise PropertyChanged through OnPropertyChanged.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class TablesEntityPair : INotifyPropertyChanged
    {
        public TablesEntityPair(string tableName , string entityName)
        {
            TableName = tableName;
            EntityName = entityName;
        }
        /// <summary>
        /// EntityName stays null here until assigned, so CreateBizName passes null on unless
        /// BizName is set.
        /// </summary>
        public TablesEntityPair(string tableName)
        {
            TableName = tableName;
        }

        public string TableName { get; protected set; }

        public string EntityName { get; set; } 

        public bool IsRoot { get; set; }

        public string BizName { get; set; }

        public string Group { get; set; }

        public string Component { get; set; } 

        public byte CustomizationLevel { get; set; }

        public bool IsCustom { get; set; }

        public override int GetHashCode()
        {
            // Uses only TableName to stay consistent with Equals, and throws if TableName is null.
            return TableName.GetHashCode();
        }

        public string CreateBizName()
        {
            // A non-empty BizName wins; a null or empty one falls back to a name built from
            // EntityName.
            return string.IsNullOrEmpty(BizName) ? NamingConvention.BuildBizName(EntityName) : BizName;
        }

        public override string ToString()
        {
            return string.Format("{0} -> {1}", TableName, EntityName);
        }

        public override bool Equals(object obj)
        {
            // Requires the exact runtime type, so a subclass instance never equals a base instance
            // with the same table.
            if (obj == null || GetType() != obj.GetType()) return false;
            var other = (TablesEntityPair)obj;
            // Case-sensitive ordinal comparison, so names differing only in case are distinct
            // pairs.
            return TableName.Equals(other.TableName);
        }


        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // Copying to a local keeps a concurrent last unsubscribe from nulling the delegate
            // between check and call.
            var handler = PropertyChanged;
            if (handler != null)
            {
                var e = new PropertyChangedEventArgs(propertyName);
                handler(this, e);
            }
        } 
    }
}
