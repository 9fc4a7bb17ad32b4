/*
 * Describes one property pairing in an external relation and keeps its three name keys in step
 * with its MetaExternalRelation reference. Setting the reference moves this item between the
 * relations' RelationProperties collections and copies the relation's principal entity, external
 * entity and relation names; setting any of those names to a value the relation does not have
 * drops the reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaExternalRelationProperty
    {
        private string _principalEntityName;
    
        private string _externalEntityName;
    
        private string _externalRelationName;
    
        /// <summary>
        /// The three name setters share one rule: a name that differs from the linked relation's
        /// matching name detaches the relation first, and the name is then stored as given, since
        /// detaching clears no key.
        /// </summary>
        public virtual string PrincipalEntityName
        {
            get { return _principalEntityName; }
            set
            {
                if (_principalEntityName != value)
                {
                    if (this.MetaExternalRelation != null && this.MetaExternalRelation.PrincipalEntityName != value)
                    {
                        this.MetaExternalRelation = null;
                    }
                    _principalEntityName = value;
                }
            }
        }
    
        public virtual string ExternalEntityName
        {
            get { return _externalEntityName; }
            set
            {
                if (_externalEntityName != value)
                {
                    if (this.MetaExternalRelation != null && this.MetaExternalRelation.ExternalEntityName != value)
                    {
                        this.MetaExternalRelation = null;
                    }
                    _externalEntityName = value;
                }
            }
        }
    
        public virtual string ExternalRelationName
        {
            get { return _externalRelationName; }
            set
            {
                if (_externalRelationName != value)
                {
                    if (this.MetaExternalRelation != null && this.MetaExternalRelation.ExternalRelationName != value)
                    {
                        this.MetaExternalRelation = null;
                    }
                    _externalRelationName = value;
                }
            }
        }
    
        public virtual string PrincipalPropertyName { get; set; }
    
        public virtual string ExternalPropertyName { get; set; }
    
        public virtual bool IsRemoved { get; set; }
    
        public virtual byte[] VersionTs { get; set; }
    
        /// <summary>
        /// Only a different relation triggers FixupMetaExternalRelation, which also ends the round
        /// trip through the relation's RelationProperties handler.
        /// </summary>
        public virtual MetaExternalRelation MetaExternalRelation
        {
            get { return _metaExternalRelation; }
            set
            {
                if (_metaExternalRelation != value)
                {
                    var previousValue = _metaExternalRelation;
                    _metaExternalRelation = value;
                    FixupMetaExternalRelation(previousValue);
                }
            }
        }
    
        #region Fixup
    
        private MetaExternalRelation _metaExternalRelation;
    
        /// <summary>
        /// Example: linking to a relation with PrincipalEntityName Customer and ExternalEntityName
        /// Order copies both plus ExternalRelationName; each copy matches the relation, so no
        /// setter detaches it. The removal from the old relation fires its handler after this field
        /// holds the new value, so that handler does not null it.
        /// </summary>
        private void FixupMetaExternalRelation(MetaExternalRelation previousValue)
        {
            if (previousValue != null && previousValue.RelationProperties.Contains(this))
            {
                previousValue.RelationProperties.Remove(this);
            }
    
            if (this.MetaExternalRelation != null)
            {
                if (!this.MetaExternalRelation.RelationProperties.Contains(this))
                {
                    this.MetaExternalRelation.RelationProperties.Add(this);
                }
                if (PrincipalEntityName != this.MetaExternalRelation.PrincipalEntityName)
                {
                    PrincipalEntityName = this.MetaExternalRelation.PrincipalEntityName;
                }
                if (ExternalEntityName != this.MetaExternalRelation.ExternalEntityName)
                {
                    ExternalEntityName = this.MetaExternalRelation.ExternalEntityName;
                }
                if (ExternalRelationName != this.MetaExternalRelation.ExternalRelationName)
                {
                    ExternalRelationName = this.MetaExternalRelation.ExternalRelationName;
                }
            }
        }
    
        #endregion
    
    }
}
