using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Data.Entity.Core.Mapping;
using System.Data.Entity.Core.Metadata.Edm;
using System.Xml.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class SuggestedRelation : INotifyPropertyChanged
    {
        private IList<Tuple<string, string>> parentChildPairs = new List<Tuple<string, string>>();

        public SuggestedRelation(string parentTable, string childTable)
        {
            this.ParentTable = parentTable;
            this.ChildTable = childTable;
        }

        /// <summary>
        /// Name of parent table (side where Cardinality is "one")
        /// </summary>
        public string ParentTable { get; protected set; }

        /// <summary>
        /// Name of child table (side where Cardinality is "many")
        /// </summary>
        public string ChildTable { get; protected set; }

        /// <summary>
        /// example: "1:0..*"
        /// </summary>
        public string Cardinality { get; set; }

        public string ParentCardinality
        {
            // Takes only the first character, so "1:0..*" gives "1". Cardinality must be set and
            // non-empty, and the parent side must be one character.
            get { return Cardinality.Substring(0, 1); }
        }

        public string ChildCardinality
        {
            // Skips the parent character and the colon, so "1:0..*" gives "0..*". Cardinality
            // needs at least two characters.
            get { return Cardinality.Substring(2, Cardinality.Length - 2); }
        }

        /// <summary>
        /// example: "Versammlungsort"
        /// </summary>
        public string NavigationPropertyName { get; set; }

        /// <summary>
        /// holds names of fields which hold the relation, e.g. ("ACTA", "ACTAUI") because where UI field in PGF is VERSAMMLUNGSORT_ID DB field is ACTAUI).
        /// </summary>
        public IEnumerable<Tuple<string, string>> ParentChildPairs
        {
            get
            {
                return this.parentChildPairs;
            }
        }

        public void AddParentChildPairs(string parentElement, string childElement)
        {
            var pair = new Tuple<string, string>(parentElement, childElement);

            // Tuples compare by value, so an identical pair is stored once, while pairs sharing
            // only one field are still added.
            if (!this.parentChildPairs.Contains(pair))
            {
                this.parentChildPairs.Add(pair);
            }
        }

        public bool RemoveParentChildPairs(string parentElement)
        {
            bool result = false;

            // Matches on the parent field only and removes just the first such pair. Returns false
            // when none matches.
            Tuple<string, string> triple2 = this.parentChildPairs.FirstOrDefault(p => p.Item1.Equals(parentElement));

            if (triple2 != null)
            {
                result = this.parentChildPairs.Remove(triple2);
            }

            return result;
        }

        #region UI property changed

        /// <summary>
        /// Event is raised, when UI should be refreshed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Call after change of value will take place.
        /// </summary>
        /// <param name="propertyName"></param>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // Copied to a local so an unsubscribe between the check and the call cannot leave a
            // null handler.
            PropertyChangedEventHandler handler = this.PropertyChanged;
            if (handler == null)
                return;

            var e = new PropertyChangedEventArgs(propertyName);
            handler(this, e);
        }

        #endregion

        #region System.Object functions

         /// <summary>
         /// Identity is parent table, child table and navigation name; cardinality and field pairs
         /// are ignored. NavigationPropertyName must be set before comparing.
         /// </summary>
         public override bool Equals(object obj)
         {
             if ((obj == null) || (this.GetType() != obj.GetType()))
                 return false;

             var other = (SuggestedRelation)obj;
             
             return this.ParentTable.Equals(other.ParentTable) && this.ChildTable.Equals(other.ChildTable) && this.NavigationPropertyName.Equals(other.NavigationPropertyName);
         }
         public override int GetHashCode()
         {
             // Hashes the same three fields as Equals, so equal relations hash equally.
             return this.ParentTable.GetHashCode() ^ this.ChildTable.GetHashCode() ^ this.NavigationPropertyName.GetHashCode();
         }
         public override string ToString()
         {
             return String.Format("{0} {1} -> {2}", NavigationPropertyName, ParentTable, ChildTable);
         }

        #endregion

    }
}
