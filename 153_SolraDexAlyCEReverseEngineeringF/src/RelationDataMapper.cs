using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Data.SqlClient;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    /// <summary>
    /// Writes the suggested relations of an imported entity into the relation tables of the
    /// metadata (FW_ENTITY_INTERNAL_RELATIONS / FW_INTERNAL_RELATIONS_PROPS and
    /// FW_ENTITY_EXTERNAL_RELATIONS / FW_EXTERNAL_RELATIONS_PROPS) and appends a matching
    /// insert script to the generated file.
    /// An internal relation belongs to the entity mapping its parent table (the "one" side, which
    /// holds the navigation property); an external relation belongs to the entity mapping its child
    /// table, which refers to the entity of the parent table.
    /// </summary>
    internal class RelationDataMapper
    {
        private readonly string _connectionString;

        /// <summary>
        /// The script generation path.
        /// </summary>
        private static string _generationPath;

        public RelationDataMapper(string connectionString)
        {
            _connectionString = connectionString;
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }

        public void SaveInternalRelationsForEntity(EntityDefinition ed, IEnumerable<SuggestedRelation> suggestedInternalRelations, IEnumerable<EntityDefinition> entityDefinitionCollection)
        {
            using (var connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                foreach (var sugg in suggestedInternalRelations.Where(r => ed.IsTheMappedTable(r.ParentTable)))
                {
                    var relation = CreateRelation(ed, sugg.ParentTable, sugg.ChildTable, sugg, false, entityDefinitionCollection, connection);
                    if (relation != null)
                        InsertInternalRelation(relation, connection);
                }
                connection.Close();
            }
        }

        public void SaveExternalRelationsForEntity(EntityDefinition ed, IEnumerable<SuggestedRelation> suggestedExternalRelations, IEnumerable<EntityDefinition> entityDefinitionCollection)
        {
            using (var connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                foreach (var sugg in suggestedExternalRelations.Where(r => ed.IsTheMappedTable(r.ChildTable)))
                {
                    var relation = CreateRelation(ed, sugg.ChildTable, sugg.ParentTable, sugg, true, entityDefinitionCollection, connection);
                    if (relation != null)
                        InsertExternalRelation(relation, connection);
                }
                connection.Close();
            }
        }

        /// <summary>
        /// Resolves the other side's entity and the property names of the field pairs; the pairs
        /// are turned around for external relations, whose principal is the child side. Returns
        /// null (and logs) when a table or field has no mapped entity or property.
        /// </summary>
        private static Relation CreateRelation(EntityDefinition principal, string principalTable, string relatedTable, SuggestedRelation sugg, bool isExternal, IEnumerable<EntityDefinition> entityDefinitionCollection, SqlConnection connection)
        {
            var related = entityDefinitionCollection.FirstOrDefault(e => e.IsTheMappedTable(relatedTable));
            if (related == null)
            {
                var relatedName = EntityDefinitionDataMapper.FindMappedEntity(relatedTable, connection);
                if (relatedName == null)
                {
                    ReverseEngineeringFromDBExecutor.Logger(String.Format("Relazione {0}: nessuna entità mappata su {1}", sugg, relatedTable));
                    return null;
                }
                related = new EntityDefinition(relatedName);
            }

            var relation = new Relation(principal, related)
            {
                NavigationPropertyName = sugg.NavigationPropertyName,
                RelationName = string.Format("{0}_{1}", principal.EntityName, sugg.NavigationPropertyName),
                Cardinality = isExternal ? ReverseCardinality(sugg.Cardinality) : sugg.Cardinality
            };

            foreach (var pair in sugg.ParentChildPairs)
            {
                var principalField = isExternal ? pair.Item2 : pair.Item1;
                var relatedField = isExternal ? pair.Item1 : pair.Item2;
                var principalProperty = FindPropertyName(principal, principalTable, principalField, connection);
                var relatedProperty = FindPropertyName(related, relatedTable, relatedField, connection);
                if (principalProperty == null || relatedProperty == null)
                {
                    ReverseEngineeringFromDBExecutor.Logger(String.Format("Relazione {0}: campi {1}.{2} / {3}.{4} non mappati", sugg, principalTable, principalField, relatedTable, relatedField));
                    return null;
                }
                relation.AddPrincipalRelatedPair(principalProperty, relatedProperty);
            }
            return relation;
        }

        /// <summary>
        /// "1:*" seen from the child side is "*:1".
        /// </summary>
        private static string ReverseCardinality(string cardinality)
        {
            var parts = cardinality.Split(':');
            return parts.Length == 2 ? parts[1] + ":" + parts[0] : cardinality;
        }

        private static string FindPropertyName(EntityDefinition entity, string tableName, string fieldName, SqlConnection connection)
        {
            var element = entity.Elements.FirstOrDefault(el => el.Mapping != null && el.Mapping.IsMapping(tableName, fieldName));
            if (element != null)
                return element.PropertyName;

            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = "SELECT TOP 1 PropertyName FROM FW_ENTITY_MAP WHERE EntityName = @EntityName AND TableName = @TableName AND FieldName = @FieldName";
                command.Parameters.AddWithValue("@EntityName", entity.EntityName);
                command.Parameters.AddWithValue("@TableName", tableName);
                command.Parameters.AddWithValue("@FieldName", fieldName);
                return command.ExecuteScalar() as string;
            }
        }

        private static void InsertInternalRelation(Relation relation, SqlConnection connection)
        {
            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = @"IF NOT EXISTS(SELECT InternalRelationName FROM FW_ENTITY_INTERNAL_RELATIONS WHERE PrincipalEntityName = @PrincipalEntityName AND DependentEntityName = @DependentEntityName AND InternalRelationName = @RelationName)
                                            INSERT INTO FW_ENTITY_INTERNAL_RELATIONS
                                            (PrincipalEntityName, DependentEntityName, InternalRelationName, PrincipalMultiplicity, DependentMultiplicity, PrincipalNavigationPropertyName, IsRemoved, IsFreeExtension)
                                            VALUES
                                            (@PrincipalEntityName, @DependentEntityName, @RelationName, @PrincipalMultiplicity, @DependentMultiplicity, @NavigationPropertyName, 0, 0)";
                AddRelationParameters(command, relation);
                command.Parameters.AddWithValue("@PrincipalMultiplicity", relation.PrincipalCardinality);
                command.Parameters.AddWithValue("@DependentMultiplicity", relation.RelatedCardinality);
                command.ExecuteNonQuery();
            }
            InsertProperties(relation, connection, "FW_INTERNAL_RELATIONS_PROPS", "DependentEntityName", "InternalRelationName", "DependentPropertyName");

            var script = new StringBuilder(String.Format(
                @"IF NOT EXISTS(SELECT InternalRelationName FROM [FW_ENTITY_INTERNAL_RELATIONS] WHERE PrincipalEntityName = '{0}' AND DependentEntityName = '{1}' AND InternalRelationName = '{2}')
   BEGIN
       INSERT INTO [FW_ENTITY_INTERNAL_RELATIONS] (PrincipalEntityName, DependentEntityName, InternalRelationName, PrincipalMultiplicity, DependentMultiplicity, PrincipalNavigationPropertyName, IsRemoved, IsFreeExtension)
       VALUES ('{0}', '{1}', '{2}', '{3}', '{4}', '{5}', 0, 0)
   END
", relation.PrincipalEntityName.EntityName.Replace("'", "''"), relation.RelatedEntityName.EntityName.Replace("'", "''"), relation.RelationName.Replace("'", "''"), relation.PrincipalCardinality, relation.RelatedCardinality, relation.NavigationPropertyName));
            AppendPropertiesScript(script, relation, "FW_INTERNAL_RELATIONS_PROPS", "DependentEntityName", "InternalRelationName", "DependentPropertyName");
            WriteScript(script);
        }

        private static void InsertExternalRelation(Relation relation, SqlConnection connection)
        {
            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = @"IF NOT EXISTS(SELECT ExternalRelationName FROM FW_ENTITY_EXTERNAL_RELATIONS WHERE PrincipalEntityName = @PrincipalEntityName AND ExternalEntityName = @DependentEntityName AND ExternalRelationName = @RelationName)
                                            INSERT INTO FW_ENTITY_EXTERNAL_RELATIONS
                                            (PrincipalEntityName, ExternalEntityName, ExternalRelationName, Multiplicity, IsRemoved, IsTyped, PrincipalNavigationPropertyName, IsFreeExtension)
                                            VALUES
                                            (@PrincipalEntityName, @DependentEntityName, @RelationName, @Multiplicity, 0, 0, @NavigationPropertyName, 0)";
                AddRelationParameters(command, relation);
                command.Parameters.AddWithValue("@Multiplicity", relation.PrincipalCardinality);
                command.ExecuteNonQuery();
            }
            InsertProperties(relation, connection, "FW_EXTERNAL_RELATIONS_PROPS", "ExternalEntityName", "ExternalRelationName", "ExternalPropertyName");

            var script = new StringBuilder(String.Format(
                @"IF NOT EXISTS(SELECT ExternalRelationName FROM [FW_ENTITY_EXTERNAL_RELATIONS] WHERE PrincipalEntityName = '{0}' AND ExternalEntityName = '{1}' AND ExternalRelationName = '{2}')
   BEGIN
       INSERT INTO [FW_ENTITY_EXTERNAL_RELATIONS] (PrincipalEntityName, ExternalEntityName, ExternalRelationName, Multiplicity, IsRemoved, IsTyped, PrincipalNavigationPropertyName, IsFreeExtension)
       VALUES ('{0}', '{1}', '{2}', '{3}', 0, 0, '{4}', 0)
   END
", relation.PrincipalEntityName.EntityName.Replace("'", "''"), relation.RelatedEntityName.EntityName.Replace("'", "''"), relation.RelationName.Replace("'", "''"), relation.PrincipalCardinality, relation.NavigationPropertyName));
            AppendPropertiesScript(script, relation, "FW_EXTERNAL_RELATIONS_PROPS", "ExternalEntityName", "ExternalRelationName", "ExternalPropertyName");
            WriteScript(script);
        }

        private static void AddRelationParameters(SqlCommand command, Relation relation)
        {
            command.Parameters.AddWithValue("@PrincipalEntityName", relation.PrincipalEntityName.EntityName);
            command.Parameters.AddWithValue("@DependentEntityName", relation.RelatedEntityName.EntityName);
            command.Parameters.AddWithValue("@RelationName", relation.RelationName);
            command.Parameters.AddWithValue("@NavigationPropertyName", relation.NavigationPropertyName);
        }

        /// <summary>
        /// One row per principal/related property pair; the table and the names of its related
        /// columns differ between internal and external relations.
        /// </summary>
        private static void InsertProperties(Relation relation, SqlConnection connection, string table, string relatedEntityColumn, string relationColumn, string relatedPropertyColumn)
        {
            foreach (var pair in relation.PrincipalRelatedPairs)
            {
                using (SqlCommand command = connection.CreateCommand())
                {
                    command.CommandText = String.Format(@"IF NOT EXISTS(SELECT {2} FROM {0} WHERE PrincipalEntityName = @PrincipalEntityName AND {1} = @DependentEntityName AND {2} = @RelationName AND PrincipalPropertyName = @PrincipalPropertyName)
                                            INSERT INTO {0} (PrincipalEntityName, {1}, {2}, PrincipalPropertyName, {3}, IsRemoved)
                                            VALUES (@PrincipalEntityName, @DependentEntityName, @RelationName, @PrincipalPropertyName, @RelatedPropertyName, 0)",
                        table, relatedEntityColumn, relationColumn, relatedPropertyColumn);
                    AddRelationParameters(command, relation);
                    command.Parameters.AddWithValue("@PrincipalPropertyName", pair.Item1);
                    command.Parameters.AddWithValue("@RelatedPropertyName", pair.Item2);
                    command.ExecuteNonQuery();
                }
            }
        }

        private static void AppendPropertiesScript(StringBuilder script, Relation relation, string table, string relatedEntityColumn, string relationColumn, string relatedPropertyColumn)
        {
            foreach (var pair in relation.PrincipalRelatedPairs)
            {
                script.AppendFormat(
                    @"IF NOT EXISTS(SELECT {2} FROM [{0}] WHERE PrincipalEntityName = '{4}' AND {1} = '{5}' AND {2} = '{6}' AND PrincipalPropertyName = '{7}')
   BEGIN
       INSERT INTO [{0}] (PrincipalEntityName, {1}, {2}, PrincipalPropertyName, {3}, IsRemoved)
       VALUES ('{4}', '{5}', '{6}', '{7}', '{8}', 0)
   END
", table, relatedEntityColumn, relationColumn, relatedPropertyColumn,
                    relation.PrincipalEntityName.EntityName.Replace("'", "''"), relation.RelatedEntityName.EntityName.Replace("'", "''"), relation.RelationName.Replace("'", "''"), pair.Item1, pair.Item2);
            }
        }

        private static void WriteScript(StringBuilder script)
        {
            using (var sw = new StreamWriter(_generationPath, true))
            {
                sw.WriteLine(script);
            }
        }
    }
}
