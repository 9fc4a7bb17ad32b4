/*
 * Describes one property pairing in an internal relation between a principal and a dependent
 * entity, keyed by PrincipalEntityName, DependentEntityName and InternalRelationName. Setting
 * MetaInternalRelation moves this item between the relations' RelationProperties collections and
 * copies the three names from the new relation; setting a name the linked relation does not share
 * drops the link first and then stores the name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaInternalRelationProperty
    {
        private string _principalEntityName;
    
        private string _dependentEntityName;
    
        private string _internalRelationName;
    
        /// <summary>
        /// Detaching goes through the MetaInternalRelation setter, so this item is also removed
        /// from the old relation's RelationProperties.
        /// </summary>
        public virtual string PrincipalEntityName
        {
            get { return _principalEntityName; }
            set
            {
                if (_principalEntityName != value)
                {
                    if (this.MetaInternalRelation != null && this.MetaInternalRelation.PrincipalEntityName != value)
                    {
                        this.MetaInternalRelation = null;
                    }
                    _principalEntityName = value;
                }
            }
        }
    
        public virtual string DependentEntityName
        {
            get { return _dependentEntityName; }
            set
            {
                if (_dependentEntityName != value)
                {
                    if (this.MetaInternalRelation != null && this.MetaInternalRelation.DependentEntityName != value)
                    {
                        this.MetaInternalRelation = null;
                    }
                    _dependentEntityName = value;
                }
            }
        }
    
        public virtual string PrincipalPropertyName { get; set; }
    
        public virtual string DependentPropertyName { get; set; }
    
        public virtual bool IsRemoved { get; set; }
    
        public virtual string InternalRelationName
        {
            get { return _internalRelationName; }
            set
            {
                if (_internalRelationName != value)
                {
                    if (this.MetaInternalRelation != null && this.MetaInternalRelation.InternalRelationName != value)
                    {
                        this.MetaInternalRelation = null;
                    }
                    _internalRelationName = value;
                }
            }
        }
    
        public virtual byte[] VersionTs { get; set; }
    
        /// <summary>
        /// Only a different relation runs the fixup; setting null removes this from the old
        /// relation's collection and leaves all three names unchanged.
        /// </summary>
        public virtual MetaInternalRelation MetaInternalRelation
        {
            get { return _metaInternalRelation; }
            set
            {
                if (_metaInternalRelation != value)
                {
                    var previousValue = _metaInternalRelation;
                    _metaInternalRelation = value;
                    FixupMetaInternalRelation(previousValue);
                }
            }
        }
    
        #region Fixup
    
        private MetaInternalRelation _metaInternalRelation;
    
        /// <summary>
        /// Removal and addition are guarded by Contains, so a call made when the collection already
        /// holds or lacks this item does not repeat the change. Each name copy equals the
        /// relation's own value, so the name setters keep the link whatever order the copies run
        /// in.
        /// </summary>
        private void FixupMetaInternalRelation(MetaInternalRelation previousValue)
        {
            if (previousValue != null && previousValue.RelationProperties.Contains(this))
            {
                previousValue.RelationProperties.Remove(this);
            }
    
            if (this.MetaInternalRelation != null)
            {
                if (!this.MetaInternalRelation.RelationProperties.Contains(this))
                {
                    this.MetaInternalRelation.RelationProperties.Add(this);
                }
                if (PrincipalEntityName != this.MetaInternalRelation.PrincipalEntityName)
                {
                    PrincipalEntityName = this.MetaInternalRelation.PrincipalEntityName;
                }
                if (DependentEntityName != this.MetaInternalRelation.DependentEntityName)
                {
                    DependentEntityName = this.MetaInternalRelation.DependentEntityName;
                }
                // Example: a relation named Lines with principal Order and dependent Line leaves
                // this item holding those three names.
                if (InternalRelationName != this.MetaInternalRelation.InternalRelationName)
                {
                    InternalRelationName = this.MetaInternalRelation.InternalRelationName;
                }
            }
        }
    
        #endregion
    
    }
}
