/*
 * Models a navigable link between a principal and a related EntityDefinition, with a cardinality
 * string and the list of principal-to-related property pairs that join them. Setting Cardinality
 * also splits it into its principal and related sides. RelationName defaults to the two entity
 * names joined by an underscore. Equality compares both entities, by entity name, and the relation
 * name.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class Relation
    {
        private string mRelationName;
        private EntityDefinition mPrincipalEntityName;
        private EntityDefinition mRelatedEntityName;
        private List<Tuple<string, string>> principalRelatedPairs = new List<Tuple<string, string>>();

        // 1:*|1:01|01:*
        private string cardinality;
        private string principalCardinality;
        private string relatedCardinality;

        public Relation(EntityDefinition principalEntityName, EntityDefinition relatedEntityName) {
            mPrincipalEntityName = principalEntityName;
            mRelatedEntityName = relatedEntityName;
        }

        public Relation()
            : this(null, null) { }

        public virtual string RelationName {
            get {
                // Computed on first read and cached, so changing the entities afterwards leaves an
                // already built name in place; e.g. entities Ordine and Riga give Ordine_Riga.
                if (string.IsNullOrEmpty(mRelationName))
                    mRelationName = string.Format("{0}_{1}", PrincipalEntityName, RelatedEntityName);
                return mRelationName;
            }
            set { mRelationName = value; }
        }

        public EntityDefinition PrincipalEntityName {
            get { return mPrincipalEntityName; }
            set { mPrincipalEntityName = value; }
        }

        public EntityDefinition RelatedEntityName {
            get { return mRelatedEntityName; }
            set { mRelatedEntityName = value; }
        }

        public string NavigationPropertyName { get; set; }

        public string Cardinality {
            get { return cardinality; }
            set {
                cardinality = value;

                // 1:*|1:01|01:*

                var sep = new[] { ':' };
                // Split always yields at least one part. For example, 1:* gives 1 and *, while 01
                // without a colon gives 01 for both sides. Parts after the second are ignored, and
                // a null value makes the split throw after the field is set.
                var temp = Cardinality.Split(sep);
                if (temp.Length > 0) {
                    principalCardinality = temp[0];
                    if (temp.Length == 1)
                        relatedCardinality = temp[0];
                    else
                        relatedCardinality = temp[1];
                }
            }
        }

        public string PrincipalCardinality {
            get { return principalCardinality; }
        }

        public string RelatedCardinality {
            get { return relatedCardinality; }
        }

        public IEnumerable<Tuple<string, string>> PrincipalRelatedPairs { get { return principalRelatedPairs;} }

        public void AddPrincipalRelatedPair(string principalProperty, string relatedProperty) {
            var tuple = new Tuple<string, string>(principalProperty, relatedProperty);
            // Tuple equality compares both strings, so an identical pair is stored once.
            if (!principalRelatedPairs.Contains(tuple))
                principalRelatedPairs.Add(tuple);
        }

        /// <summary>
        /// Removes only the first pair whose principal property matches and reports whether one was
        /// removed.
        /// </summary>
        public bool RemovePrincipalRelatedPair(string parentElement) {
            var ret = false;
            var elem = principalRelatedPairs.FirstOrDefault(p => p.Item1.Equals(parentElement));
            if (elem != null)
                ret = principalRelatedPairs.Remove(elem);
            return ret;
        }

        public override bool Equals(object obj) {
            if (ReferenceEquals(null, obj) || GetType() != obj.GetType()) return false;
            var that = (Relation)obj;
            // A null principal or related entity on this instance throws; on the other instance it
            // only yields false.
            return PrincipalEntityName.Equals(that.PrincipalEntityName) && RelatedEntityName.Equals(that.RelatedEntityName) && RelationName.Equals(that.RelationName);
        }

        public override int GetHashCode() {
            return PrincipalEntityName.GetHashCode() ^ RelatedEntityName.GetHashCode() ^ NavigationPropertyName.GetHashCode();
        }

        public override string ToString() {
            return string.Format("{0} {1} -> {2}", NavigationPropertyName, PrincipalEntityName, RelatedEntityName);
        }
    }
}
