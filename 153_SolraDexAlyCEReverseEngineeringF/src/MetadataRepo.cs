/*
 * Gives one entry point to the stored metadata: from a single connection string it creates a data
 * mapper per metadata kind and forwards each save or lookup to the matching one. The save methods
 * pass the EntityDefinition on unchanged, except SaveMetaBiz, which skips non-root entities, and
 * SaveMetaGroupAndComponent, which writes group then component. The check methods compare proposed
 * table-entity pairs and relations against entity and biz names already stored, and a lookup
 * returning null counts as no conflict.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class MetadataRepo
    {
        private readonly string _connectionString;
        private readonly EntityDefinitionDataMapper _eddm;
        private readonly EntityElementDataMapper _eedm;
        private readonly EntityMapDataMapper _emdm;
        private readonly RelationDataMapper _rdm;
        private readonly MetaBizDataMapper _mbdm;
        private readonly MetaGroupDataMapper _mgdm;
        private readonly MetaComponentDataMapper _mcdm;

        /// <summary>
        /// A null or empty string fails before any mapper is created.
        /// </summary>
        public MetadataRepo(string connectionString) {
            if (string.IsNullOrEmpty(connectionString))
                throw new ArgumentNullException("connectionString");

            _connectionString = connectionString;
            _eddm = new EntityDefinitionDataMapper(connectionString);
            _eedm = new EntityElementDataMapper(connectionString);
            _emdm = new EntityMapDataMapper(connectionString);
            _rdm = new RelationDataMapper(connectionString);
            _mbdm = new MetaBizDataMapper(connectionString);
            _mgdm = new MetaGroupDataMapper(connectionString);
            _mcdm = new MetaComponentDataMapper(connectionString);
        }

        public void SaveEntityDefinition(EntityDefinition ed) {
            _eddm.SaveEntityDefinition(ed);
        }

        public void SaveEntityElements(EntityDefinition ed) {
            _eedm.SaveEntityElements(ed);
        }

        public void SaveEntityMap(EntityDefinition ed) {
            _emdm.SaveEntityMap(ed);
        }

        public void SaveInternalRelationsForEntity(EntityDefinition ed, IEnumerable<SuggestedRelation> suggestedInternalRelations, IEnumerable<EntityDefinition> entityDefinitionCollection) {
            _rdm.SaveInternalRelationsForEntity(ed, suggestedInternalRelations, entityDefinitionCollection);
        }

        public void SaveExternalRelationsForEntity(EntityDefinition ed, IEnumerable<SuggestedRelation> suggestedExternalRelations, IEnumerable<EntityDefinition> entityDefinitionCollection) {
            _rdm.SaveExternalRelationsForEntity(ed, suggestedExternalRelations, entityDefinitionCollection);
        }

        public void SaveMetaBiz(EntityDefinition ed) {
            if (ed.IsRoot)
                _mbdm.SaveMetaBiz(ed);
        }

        public void SaveMetaGroupAndComponent(EntityDefinition ed) {
            _mgdm.SaveMetaGroup(ed);
            _mcdm.SaveMetaComponent(ed);
        }

        public string FindMappedEntity(string tableName) {
            return _eddm.FindMappedEntity(tableName);
        }

        /// <summary>
        /// Collects every suggestion for which the entity lookup of the parent table or of the
        /// child table returns null. A relation whose two tables both resolve is left out, and an
        /// empty input gives an empty list.
        /// </summary>
        public IEnumerable<SuggestedRelation> LookForInvalidRelations(IEnumerable<SuggestedRelation> suggestedRelations) {
            var ret = new List<SuggestedRelation>();
            foreach (var sugg in suggestedRelations) {
                var foundPrincipal = _eddm.FindMappedEntity(sugg.ParentTable);
                var foundRelated = _eddm.FindMappedEntity(sugg.ChildTable);
                if (foundPrincipal == null || foundRelated == null)
                    ret.Add(sugg);
            }
            return ret;
        }

        /// <summary>
        /// Passes when the stored entity name for the table equals the pair's entity name (ordinal
        /// string comparison) or when the lookup returns null.
        /// </summary>
        public bool CheckTableEntityPair(TablesEntityPair tep) {
            // 1 - deve esistere una e una sola entityName mappata con il tableName
            var found = _eddm.FindMappedEntity(tep.TableName);
            return found == tep.EntityName || found == null;
        }

        /// <summary>
        /// Same rule for the biz name: the name built by CreateBizName must match the one stored
        /// for this root entity, unless that lookup returns null.
        /// </summary>
        public bool CheckSingleBizforSingleRoot(TablesEntityPair tep) {
            var ret = false;
            var bizName = tep.CreateBizName();
            var found = _mbdm.FindBizForEntityRoot(tep.EntityName);
            ret = bizName == found || found == null;
            return ret;
        }

        internal string FindBizForEntityRoot(string entityName) {
            return _mbdm.FindBizForEntityRoot(entityName);
        }

    }
}
