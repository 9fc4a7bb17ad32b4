/*
 * Imports entity and relation definitions from a text file into metadata storage in a SQL Server
 * database. Execute resets the SQL generation script file, builds a connection string from the
 * 'AlyCE' connection settings and passes it to a ColumnInfoFetcher and a MetadataRepo. The file is
 * parsed into a TablesAndRelations. Then, inside one transaction, each table-entity pair is
 * checked, has its columns fetched and is saved. After that, the relations are saved for every
 * entity created in that run. Messages go through the shared static Logger.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Transactions;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class ReverseEngineeringFromDBExecutor
    {
        /// <summary>
        /// This is the sink for all messages and is also used by TablesAndRelations. It defaults to
        /// the console, and because it is a static field, replacing it changes logging for the
        /// whole process.
        /// </summary>
        internal static Action<string> Logger = Console.WriteLine;

        public void Execute(string fileName)
        {
            #region argomenti non validi
            // A null or empty name returns before the script file is touched or any connection is
            // looked up.
            if (String.IsNullOrEmpty(fileName))
                return;
            #endregion

            // This runs before the connection check, so the script file is reset even when the
            // method then stops for a missing connection. A failure here rethrows and halts the
            // run.
            CleanOldScripts();

            var connstring = GetConnectionStringByName("AlyCE");
            if (connstring == null)
            {
                Logger("Manca la connessione 'AlyCE' nel config");
                return;
            }

            var ConfigFile = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None);
            // Both helpers get the same connection string: the fetcher reads columns and the repo
            // writes metadata.
            var cif = new ColumnInfoFetcher(connstring);
            var mdr = new MetadataRepo(connstring);

            LoadAndImportTablesAndRelations(fileName, cif, mdr);
        }

        private void LoadAndImportTablesAndRelations(string fileName, ColumnInfoFetcher cif, MetadataRepo mdr)
        {
            TablesAndRelations tablesAndRelations = null;

            Logger(String.Format("Start load entities and relations definitions of {0} file.", fileName));

            tablesAndRelations = new TablesAndRelations();
            // Exceptions thrown by Load propagate out of Execute, so nothing is imported for a
            // file with a line its parser rejects.
            tablesAndRelations.Load(fileName);

            ImportEntityRelationDefinition(tablesAndRelations, cif, mdr);

            Logger(String.Format("End load entities and relations definitions of {0} file.\n", fileName));

        }

        /// <summary>
        /// Loads several files into one TablesAndRelations. A file that throws is logged and
        /// skipped, but pairs and relations it added before the failing line stay in the
        /// collections.
        /// </summary>
        private TablesAndRelations LoadTableAndRelations(string[] args)
        {
            var tablesAndRelations = new TablesAndRelations();
            foreach (var fileName in args)
            {
                try
                {
                    tablesAndRelations.Load(fileName);
                }
                catch (Exception ex)
                {
                    Logger(ex.Message);
                }
            }
            return tablesAndRelations;
        }

        private void ImportEntityRelationDefinition(TablesAndRelations tablesAndRelations, ColumnInfoFetcher cif, MetadataRepo mdr)
        {
            // Both import steps write inside one ambient transaction at ReadUncommitted. If any
            // exception leaves the block, Complete is not reached, and disposing the scope rolls
            // back everything.
            using (var tx = new TransactionScope(TransactionScopeOption.Required, 
                new TransactionOptions {IsolationLevel = IsolationLevel.ReadUncommitted }))
            {
                try
                {
                    Logger("\tStart import Entity...");
                    var entityDefinitionCollection = ImportEntityDefinition(tablesAndRelations, cif, mdr);
                    Logger("\tEnd import Entity...");

                    Logger("\tStart import Relations...");
                    // Relations are imported only after all entities, because they are saved per
                    // entity definition created in this run.
                    ImportRelations(tablesAndRelations, entityDefinitionCollection, mdr);
                    Logger("\tEnd import Relations...");

                    tx.Complete();
                }
                catch (TransactionException)
                {
                    // Complete is not reached when an exception occurs, so on dispose the
                    // transaction is rolled back.
                    throw;
                }

            }
        }

        private IEnumerable<EntityDefinition> ImportEntityDefinition(TablesAndRelations tablesAndRelations, ColumnInfoFetcher cif, MetadataRepo mdr)
        {
            var result = new List<EntityDefinition>();

            foreach (var tep in tablesAndRelations.TableEntityPairs)
            {
                // A table already mapped to an entity, or a root entity that already has a biz, is
                // logged and skipped without fetching its columns.
                if (!mdr.CheckTableEntityPair(tep))
                {
                    Logger(String.Format("Entità già mappata {0} su {1}", tep, mdr.FindMappedEntity(tep.TableName)));
                    continue;
                }
                if (!mdr.CheckSingleBizforSingleRoot(tep))
                {
                    Logger(String.Format("EntityRoot {0} ha già un biz {1}", tep.EntityName, mdr.FindBizForEntityRoot(tep.EntityName)));
                    continue;
                }

                var entityElements = cif.FetchColumns(tep);
                // This is read right after FetchColumns on the same fetcher, before the next pair
                // is fetched.
                var fieldList = cif.PropertyLinked;

                // A pair with no matching columns is logged and left out of the result, so no
                // relations are saved for it either.
                if (entityElements.Count() > 0)
                {
                    var entityDef = CreateEntityDefinition(tep, entityElements, fieldList);
                    result.Add(entityDef);

                    // The definition is saved first, then its elements, its map, its group and
                    // component, and finally its biz.
                    mdr.SaveEntityDefinition(entityDef);
                    mdr.SaveEntityElements(entityDef);
                    mdr.SaveEntityMap(entityDef);
                    mdr.SaveMetaGroupAndComponent(entityDef);
                    mdr.SaveMetaBiz(entityDef);
                }
                else
                    Logger(String.Format("Nessuna tabella verrà importata, nessuna corrispondenza nel db {0}", tep));
            }
            return result;
        }

        /// <summary>
        /// Copies the pair's settings onto a new definition. BizName is set only for roots and the
        /// LinkedEntity type only for custom pairs; otherwise EntityType stays as the constructor
        /// leaves it. For example, a Component of 'Sales' gives a service name of 'SalesServices'.
        /// </summary>
        private EntityDefinition CreateEntityDefinition(TablesEntityPair tep, IEnumerable<EntityElement> entityElements, IList<string> fieldList)
        {
            EntityDefinition entityDef;

            entityDef = new EntityDefinition(tep.EntityName, entityElements, fieldList);
            if (tep.IsRoot)
            {
                entityDef.BizName = tep.CreateBizName();
            }

            if (tep.IsCustom)
            {
                entityDef.EntityType = BaseEntityType.LinkedEntity;
            }

            entityDef.IsRoot = tep.IsRoot;
            entityDef.Group = tep.Group;
            entityDef.Component = tep.Component;
            entityDef.CustomizationLevel = tep.CustomizationLevel;
            entityDef.ServiceName = String.Format("{0}Services", tep.Component);
            entityDef.ContractName = "SolraDex.AlyCE.Communication.Contracts.IAlyCEService";
            return entityDef;
        }

        /// <summary>
        /// Invalid relations found by the repo, internal and external alike, are only logged here.
        /// The save calls below receive the suggested lists as they were loaded.
        /// </summary>
        private void ImportRelations(TablesAndRelations tablesAndRelations, IEnumerable<EntityDefinition> entityDefinitionCollection, MetadataRepo mdr)
        {
            // Validate Internal Relations
            var invalidRelations = mdr.LookForInvalidRelations(tablesAndRelations.SuggestedInternalRelations);
            foreach (var suggRel in invalidRelations)
            {
                Logger(String.Format("Relazione non valida, non sarà caricata : {0}", suggRel));
            }

            invalidRelations = mdr.LookForInvalidRelations(tablesAndRelations.SuggestedExternalRelations);
            foreach (var suggRel in invalidRelations)
            {
                Logger(String.Format("Relazione non valida, non sarà caricata : {0}", suggRel));
            }

            foreach (var entityDef in entityDefinitionCollection)
            {
                // Each call also receives every entity created in this run, not only the current
                // one.
                mdr.SaveInternalRelationsForEntity(entityDef, tablesAndRelations.SuggestedInternalRelations, entityDefinitionCollection);
                mdr.SaveExternalRelationsForEntity(entityDef, tablesAndRelations.SuggestedExternalRelations, entityDefinitionCollection);
            }
        }

        /// <summary>
        /// Formats the elapsed time as hours:minutes:seconds.hundredths. For example, 1 h 2 min 3 s
        /// 456 ms gives '01:02:03.45'. Whole days are dropped because only TimeSpan.Hours is used.
        /// </summary>
        private void ShowElapsed(Stopwatch stopWatch)
        {
            var ts = stopWatch.Elapsed;

            // Format and display the TimeSpan value. 
            var elapsedTime = String.Format("{0:00}:{1:00}:{2:00}.{3:00}", ts.Hours, ts.Minutes, ts.Seconds, ts.Milliseconds / 10);
            Logger("RunTime " + elapsedTime);
        }

        private void CleanOldScripts()
        {
            try
            {
                var filePath = ApplicationSettings.SqlGenerationPath;

                if (File.Exists(filePath))
                    File.Delete(filePath);

                // File.Create leaves an empty file, and the returned stream is disposed at once so
                // the handle is not kept open.
                var file = File.Create(filePath);
                file.Dispose();
            }
            catch (Exception ex)
            {
                Logger(ex.ToString());
                // The exception is rethrown after logging, so Execute stops before any database
                // work.
                throw;
            }

        }

        public string GetConnectionStringByName(string name)
        {
            ConnectionInfoElement settings = ConnectionInfoSettings.Connections[name];

            // An unknown name yields null, which Execute reports as a missing connection.
            if (settings == null)
                return null;

            DbConnectionStringBuilder connectionString = new SqlConnectionStringBuilder();
            connectionString["Server"] = settings.Server;
            connectionString["Initial Catalog"] = settings.Catalog;
            connectionString["User ID"] = settings.User;
            connectionString["password"] = settings.Password;
            // MARS lets several commands keep open readers on one connection at the same time.
            connectionString["MultipleActiveResultSets"] = true;

            return connectionString.ConnectionString;
        }

    }
}
