/*
 * Reads and writes metadata rows through connections from
 * ServerSession.Current.ConnectionProvider.Wrap(), mostly with Dapper mapping columns onto
 * descriptor classes by name: per-component settings, sidebar menu nodes, deserialization levels,
 * component and group metadata, and controller, manager and DTO descriptors. The settings writes
 * run inside a TransactionScope from GetTransactionScope and only commit when Complete is reached
 * after the command succeeds. Group-scoped settings need IsCurrentUserAdministrator to pass, while
 * personal settings are tied to the session user. Controllers are loaded in a chain:
 * ReadControllerDescriptor, then FillController, then ReadDTODescriptor, then
 * ReadDTODescriptorInternal and FillDTO, which calls back into ReadDTODescriptorInternal for each
 * related DTO. The sidebar query is built by string concatenation, with a per-user join and filter
 * only when a user id is given and a license filter always appended.
 */
using Dapper;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Transactions;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Protocol.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.MetaData.Services;
using System.Security.Principal;
using System.Linq;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public partial class DescriptorsDal 
        : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        /// <summary>
        /// Elenco Gruppi Utente
        /// </summary>
        /// <returns>The available groups.</returns>
        public IList<IApplicationGroup> GetAvailablesGroupsCodes()
        {
            // Verifico che l'utente sia amministratore
            if (!IsCurrentUserAdministrator())
            {
                // The check runs before any connection is opened, so a session with no
                // UserAccount, an unauthenticated identity or a non-admin account is rejected with
                // no database access.
                throw new ApplicationException("You are not an Administrator. You can't get available groups.");
            }

            // The wrapper is disposed when the using block ends, so the query results are
            // materialized with ToList inside it.
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // The row whose code is 'TEAMSA' is excluded. The column aliases Id, Code and
                // Description are what Dapper uses to fill the matching ApplicationGroup
                // properties.
                var sql = @"
SELECT 
     [FW06_ID] as Id
    ,[FW06_CODICE] as Code
    ,[FW06_DESCR] as Description
FROM [FW06_GROUPUSR] 
WHERE FW06_CODICE <> 'TEAMSA'";

                // The first ToList materializes the concrete ApplicationGroup rows, Cast exposes
                // them as the interface, and the second ToList produces the IList the signature
                // requires.
                return conn.Connection.Query<ApplicationGroup>(sql).ToList().Cast<IApplicationGroup>().ToList();
            }

        }

        /// <summary>
        /// Controlls if the current user is an administrator of the application.
        /// </summary>
        /// <returns>
        ///   <c>true</c> if the current user is an administrator; otherwise, <c>false</c>.
        /// </returns>
        private static bool IsCurrentUserAdministrator()
        {
            // ServerSession.Current is read once, so all three checks below look at the same
            // session object.
            var session = ServerSession.Current;

            // The && chain short-circuits left to right, so Identity is never read when
            // UserAccount is null; true needs an account, an authenticated identity and IsAdmin
            // all at once.
            return (session.UserAccount != null) && session.UserAccount.Identity.IsAuthenticated && (session.UserAccount.IsAdmin);
        }
        #region Methods

        /// <summary>
        /// Method to publish a component settings item on repository.
        /// </summary>
        /// <param name="item">The item.</param>
        /// <exception cref="System.ArgumentNullException">must be not null</exception> 
        public void PublishComponentSettings(IComponentSettingsItemDescriptor item, bool forceNewElement = false)
        {
            if (item == null)
            {
                // A null item fails before the admin check and before any transaction is opened.
                throw new ArgumentNullException("item");
            }

            // Exactly one of these two ends up with a value. The other stays null and later
            // becomes both a DBNull parameter and an IS NULL condition in the SQL.
            int? idUtente = null;
            int? idGruppo = null;
            // A non-null IdGruppo on the item is what makes this a group setting. Group settings
            // require an administrator, while personal settings always use the session user's id,
            // whatever IdUtente the item may carry.
            if (item.IdGruppo != null)
            {
                // Aggiorna un' impostazione di gruppo
                if (!IsCurrentUserAdministrator())
                {
                    throw new ApplicationException("You are not an Administrator. You can't publish group component settings.");
                }
                // Example: item.IdGruppo = 5 leaves idUtente null, so the match becomes
                // "[IdUtente] IS NULL AND [IdGruppo] = @pIdGruppo".
                idGruppo = item.IdGruppo; 
            }
            else
            {
                // Aggiorna un' impostazione personale
                idUtente = ServerSession.Current.UserAccount.UserId; 
            }

            // The guard skips building the debug message when debug logging is off.
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("DescriptorProvider - PublishComponentSettings '{0}'", item);
            }

            // The scope is created before the connection is opened, so the connection opens while
            // the ambient transaction already exists. If an exception leaves the block before
            // Complete, disposing the scope rolls the work back.
            using (var scope = this.GetTransactionScope())
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            using (var cmd = conn.Connection.CreateCommand())
            {
                // Used on its own, as when forceNewElement is true, this always inserts a new row,
                // even if an identical active setting exists. Otherwise it is wrapped into IF NOT
                // EXISTS ... ELSE UPDATE so only SerializedData of the matching active row
                // changes. The {0} and {1} placeholders become "= @pIdUtente" or "IS NULL",
                // because comparing a column with = NULL never matches in SQL. The plain insert
                // text has no braces, so string.Format leaves it unchanged.
                var sql = @"
    INSERT INTO [FW_COMPONENTS_SETTINGS_REPOSITORY]
    (
         [ComponentName]
        ,[ContextName]
        ,[ItemName]
        ,[SerializedData]
        ,[IdUtente]
        ,[IdGruppo]
        ,[IdDitta]
        ,[IsRemoved]
    )
    VALUES
    (
         @pComponentName
        ,@pContextName
        ,@pItemName
        ,@pSerializedData
        ,@pIdUtente
        ,@pIdGruppo
        ,@pIdDitta
        ,0
    ) ";

                // Se l' impostazione non è da creare sempre cerco se è già presente
                if (forceNewElement == false)
                {
                    // Verifica se la variazione esiste
                    sql = @"IF NOT EXISTS
    (
	    SELECT [Id]
	    FROM [FW_COMPONENTS_SETTINGS_REPOSITORY] 
	    WHERE [ComponentName] = @pComponentName
        AND [ContextName] = @pContextName
        AND [ItemName] = @pItemName
        AND [IdUtente] {0}
        AND [IdGruppo] {1}
        AND [IdDitta] = @pIdDitta
        AND [IsRemoved] = 0
    )
   " + sql + @"
ELSE
    UPDATE [FW_COMPONENTS_SETTINGS_REPOSITORY]
    SET         
        [SerializedData] = @pSerializedData
    WHERE [ComponentName] = @pComponentName
    AND [ContextName] = @pContextName
    AND [ItemName] = @pItemName
    AND [IdUtente] {0}
    AND [IdGruppo] {1}
    AND [IdDitta] = @pIdDitta
    AND [IsRemoved] = 0;";
                }


                // In base a cosa ho passato come parametro effettuo la query
                cmd.CommandText = string.Format(
                    sql, 
                    idUtente.HasValue ? "= @pIdUtente" : "IS NULL",
                    idGruppo.HasValue ? "= @pIdGruppo" : "IS NULL"
               );


                // The parameters use the generic DbCommand API, and their values come from the
                // item, the resolved user or group id and AziendaCorrente.
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "pId";
                parameter.Value = item.Id;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pComponentName";
                parameter.Value = item.ComponentName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pContextName";
                parameter.Value = item.ContextName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pItemName";
                parameter.Value = item.ItemName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pSerializedData";
                // SerializedData is stored as given. On the update path it is the only column that
                // changes.
                parameter.Value = item.SerializedData;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                // ADO.NET sends SQL NULL only for DBNull.Value, not for a null Value, so the
                // nullable ids are translated explicitly here and for pIdGruppo below.
                parameter.ParameterName = "pIdUtente";
                if (idUtente.HasValue)
                {
                    parameter.Value = idUtente.Value;
                }
                else
                {
                    parameter.Value = DBNull.Value;
                }
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pIdGruppo";
                if (idGruppo.HasValue)
                {
                    parameter.Value = idGruppo.Value;
                }
                else
                {
                    parameter.Value = DBNull.Value;
                }
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pIdDitta";
                // IdDitta is set from AziendaCorrente for both the existence check and the write,
                // so rows stored under a different IdDitta are never matched or updated here.
                parameter.Value = AziendaCorrente;
                cmd.Parameters.Add(parameter);

                // The affected-row count is ignored, so the insert and update paths are treated
                // the same.
                cmd.ExecuteNonQuery();

                // Complete is only reached when ExecuteNonQuery did not throw. Without it,
                // disposing the scope discards the insert or update.
                scope.Complete();
            }
        }

        /// <summary>
        /// Deletes the component settings.
        /// </summary>
        /// <param name="item">The item.</param>
        /// <exception cref="System.ArgumentException">
        /// </exception>
        public void DeleteComponentSettings(IComponentSettingsItemDescriptor item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // The DELETE matches on Id, so a descriptor that was never stored, with Id 0, is
            // rejected before any SQL runs.
            if (item.Id == 0)
            {
                throw new ArgumentException("item.Id == 0", "item");
            }

            // Verifico che se si sta cancellando una impostazione di gruppo, l' utente corrente 
            // sia amministratore, altrimenti messaggio di errore.
            if (item.IdGruppo != null && !IsCurrentUserAdministrator())
            {
                // Only group settings need an administrator; anyone in session may delete their
                // own personal settings.
                throw new ApplicationException("You are not an Administrator. You can't delete group component settings.");
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("DescriptorProvider - DeleteComponentSettings '{0}'", item);
            }

            // The scope is decided the same way as in PublishComponentSettings: a non-null
            // IdGruppo means a group setting.
            bool isGroupSettings = (item.IdGruppo != null);

            // Exactly one of these fragments is appended through {0}. The user filter is bound to
            // the session user's id, not to any value carried by the item.
            string whereGroup = "AND [IdGruppo] = @pIdGruppo";
            string whereUser = "AND [IdUtente] = @pIdUtente";

            // The delete runs in its own transaction scope, or joins an ambient one, and commits
            // only when Complete is reached.
            using (var scope = this.GetTransactionScope())
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var cmd = conn.Connection.CreateCommand();
                // A row is removed only when name, context, item name, Id, IdDitta and the owner
                // all match. A descriptor whose fields disagree with the stored row deletes
                // nothing and raises no error.
                cmd.CommandText = string.Format(@"
DELETE FROM [FW_COMPONENTS_SETTINGS_REPOSITORY] 
WHERE [ComponentName] = @pComponentName
AND [ContextName] = @pContextName
AND [ItemName] = @pItemName
AND [Id] = @pId
AND [IdDitta] = @pIdDitta
{0};", (isGroupSettings ? whereGroup : whereUser)
                    );

                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "pComponentName";
                parameter.Value = item.ComponentName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pContextName";
                parameter.Value = item.ContextName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pItemName";
                parameter.Value = item.ItemName;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pId";
                parameter.Value = item.Id;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "pIdDitta";
                parameter.Value = AziendaCorrente;
                cmd.Parameters.Add(parameter);

                if (isGroupSettings)
                {
                    // Impostazione di gruppo
                    parameter = cmd.CreateParameter();
                    parameter.ParameterName = "pIdGruppo";
                    // IdGruppo is known to be non-null in this branch because isGroupSettings was
                    // derived from it.
                    parameter.Value = item.IdGruppo.Value;
                    cmd.Parameters.Add(parameter);
                }
                else
                {
                    // Impostazione personale
                    parameter = cmd.CreateParameter();
                    parameter.ParameterName = "pIdUtente";
                    // The owner is always the current session user, so this overload only removes
                    // that user's personal rows.
                    parameter.Value = ServerSession.Current.UserAccount.UserId;
                    cmd.Parameters.Add(parameter);
                }

                // The affected-row count is ignored, so deleting a row that no longer exists still
                // completes normally.
                cmd.ExecuteNonQuery();

                scope.Complete();
            }
        }

        /// <summary>
        /// Deletes the component settings.
        /// </summary>
        /// <param name="id">The id.</param>
        /// <exception cref="System.ArgumentNullException">
        /// </exception>
        public bool DeleteComponentSettings(int id)
        {
            // Id 0 is rejected before any query is built.
            if (id == 0)
            {
                throw new ArgumentNullException("id");
            }
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("DescriptorProvider - DeleteComponentSettings '{0}'", id);
            }
            // Unlike the descriptor overload, this one opens no transaction scope, does no admin
            // or owner check, and matches the row by Id alone, with no IdDitta condition.
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var cmd = conn.Connection.CreateCommand();
                cmd.CommandText = @"DELETE FROM [FW_COMPONENTS_SETTINGS_REPOSITORY] WHERE [Id] = @pId";
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "pId";
                parameter.Value = id;
                cmd.Parameters.Add(parameter);
                // Returns true when at least one row was removed and false when no row has that
                // Id.
                return cmd.ExecuteNonQuery() > 0;
            }
        }

        /// <summary>
        /// Returns the transaction scope that must be used by this instance and configured with
        /// the current isolation level.
        /// </summary>
        /// <returns>An instance of <see cref="System.Transactions.TransactionScope"/>.</returns>
        private TransactionScope GetTransactionScope()
        {
            // The transaction options come from AbstractConnectionProvider, so every write here
            // uses the same isolation settings.
            var txOptions = AbstractConnectionProvider.GetTransactionOptions();
            // Required joins an ambient transaction if one already exists. Nested calls then
            // commit only when the outer scope completes.
            return new TransactionScope(TransactionScopeOption.Required, txOptions);
        }

        /// <summary>
        /// Resolves which user id, if any, should restrict the sidebar and then delegates to
        /// GetSideBarForUser; subIdVoceTs defaults to 0.
        /// </summary>
        public IEnumerable<ISideBarItemDescriptor> GetSideBarForCurrentUser(long idVoceTs, int subIdVoceTs = 0)
        {
            // The conditions are evaluated in order, so ServerSession.Current is only read once
            // the session is initialized, and UserAccount only once Current is known to be
            // non-null.
            if (!Session.IsSessionInitialized || ServerSession.Current == null || ServerSession.Current.UserAccount == null)
            {
                throw new Exception("Utente non presente in sessione");
            }

            // userId stays null for the account named exactly "TeamSa", and the comparison is
            // case-sensitive. For that account the per-user join and filter are left out, so every
            // node that passes the license filter is returned.
            int? userId = null;
            string userName = ServerSession.Current.UserAccount.UserName;
            if (userName != "TeamSa")
                userId= ServerSession.Current.UserAccount.UserId;

            // Callers in the same assembly can call GetSideBarForUser directly with a chosen
            // userId, or with null for no per-user restriction.
            return GetSideBarForUser(userId, idVoceTs, subIdVoceTs);
        }

        internal IEnumerable<ISideBarItemDescriptor> GetSideBarForUser(int? userId, long idVoceTs, int subIdVoceTs)
        {
            // The aliases ItemId, ParentId and Caption are the names Dapper maps onto SideBarItem.
            string query = "SELECT [FW5C_SBARMENU_MAIN].[FW5C_IDNODO] as ItemId, [FW5C_SBARMENU_MAIN].[FW5C_IDPADRE] as ParentId, ";
            query += " [FW5C_SBARMENU_MAIN].[FW5C_CAPTION] as Caption ";
            query += " FROM [FW5C_SBARMENU] AS FW5C_SBARMENU_MAIN";
            // Although this is a LEFT OUTER JOIN, the later WHERE condition on FW5G_IDVOCETS_FW50
            // drops menu rows that have no program row.
            query += " LEFT OUTER JOIN [FW5G_SBARPROGRAMMI]  ON [FW5G_SBARPROGRAMMI].FW5G_IDMENU_FW5C=FW5C_SBARMENU_MAIN.FW5C_IDMENU";

            if (userId != null)
            {
                // The user id is part of the join condition rather than the WHERE. Nodes with no
                // row for this user still come back, with NULL FW5D columns.
                query += " LEFT OUTER JOIN VFW5D_RVKSBAR ON FW5D_IDNODO_FW5C = FW5C_SBARMENU_MAIN.FW5C_IDNODO AND FW5D_ID_FW07 = @userId";
            }

            // Nodes are selected by the program's voice id and the menu's sub id, both bound as
            // parameters.
            query += " WHERE FW5G_SBARPROGRAMMI.FW5G_IDVOCETS_FW50 = @idVoceTs AND FW5C_SBARMENU_MAIN.FW5C_SUBIDMENU = @subIdVoceTs";

            if (userId != null)
            {
                // ISNULL treats a node with no per-user row as enabled. Example: FW5D_FLGABIL 0
                // with FW5C_FLGDISABLERVK 0 hides the node; the same node with FW5C_FLGDISABLERVK
                // 1 is still shown.
                query += " AND (ISNULL(FW5D_FLGABIL,1) = 1 OR FW5C_SBARMENU_MAIN.FW5C_FLGDISABLERVK = 1) ";
            }

            // The license filter is always appended, and the alias passed must match the FROM
            // alias FW5C_SBARMENU_MAIN.
            query = query + " AND " + this.GetWhereLicenze("FW5C_SBARMENU_MAIN");

            // Siblings and all other rows come back in FW5C_ORDER order; the parent-child
            // structure is left to the caller through ParentId.
            query += " ORDER BY FW5C_SBARMENU_MAIN.FW5C_ORDER ";

            IEnumerable<ISideBarItemDescriptor> result;

            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // The anonymous object always supplies all three values. When userId is null,
                // @userId is simply not referenced. Dapper's Query buffers rows by default, so the
                // list is complete before the connection is disposed.
                result = conn.Connection.Query<SideBarItem>(query, new { userId, idVoceTs, subIdVoceTs });
            }

            return result;

        }

        private string GetWhereLicenze(string tableName)
        {
            // A node passes in three cases. With no start code, it is always visible. With a start
            // code but no end code, it is visible if FW63_LICENZE contains exactly that code. With
            // both codes, it is visible if any stored code lies in the inclusive BETWEEN range.
            // Example: start 'A', end 'C' and a stored 'B' makes the node visible.
            return String.Format("(({0}.FW5C_CODLICSTART IS NULL) " +
                        " OR (({0}.FW5C_CODLICEND IS NULL) AND EXISTS " +
                        " (SELECT FW63_CODLICENZA FROM FW63_LICENZE  WHERE FW63_CODLICENZA =" +
                        " ({0}.FW5C_CODLICSTART) ) ) " +
                        " OR EXISTS (SELECT FW63_CODLICENZA   FROM FW63_LICENZE " +
                        " WHERE (FW63_CODLICENZA BETWEEN ({0}.FW5C_CODLICSTART) " +
                        " AND ({0}.FW5C_CODLICEND)) )) ", tableName);
        }

        #endregion
        #region Implementazione di IDescriptorsDal per DeserializationLevelDescriptor
        /// <summary>
        /// Returns the related Deserialization Levels by the given entity
        /// </summary>
        /// <param name="entityName">name of the entity</param>
        /// <returns>Returns a list of DeserializationLevelDescriptor</returns>
        /// <exception cref="System.ArgumentNullException">entityName is null or empty</exception>
        public IList<IDeserializationLevelDescriptor> GetRelatedDeserializationLevels(string entityName)
        {
            // Both null and empty names throw ArgumentNullException.
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }

            IList<IDeserializationLevelDescriptor> result;
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // Only rows not flagged as removed are returned, and the list is empty when the
                // entity has none.
                const string SQL = @"
SELECT 
     [EntityName]
    ,[DeserializationName]
    ,[DeserializationLevel]
FROM [FW_ENTITY_DLEVEL]
WHERE [EntityName] = @entityName
AND [IsRemoved] = 0;";

                // ToList<IDeserializationLevelDescriptor> upcasts each mapped row while
                // materializing it inside the using block.
                result = conn.Connection.Query<DeserializationLevelDescriptor>(SQL, new { entityName }).ToList<IDeserializationLevelDescriptor>();
            }
            return result;
        }
        /// <summary>
        /// Returns all the DeserializationLevels
        /// </summary>
        public IList<IDeserializationLevelDescriptor> GetAllDeserializationLevels()
        {
            List<IDeserializationLevelDescriptor> result;
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string SQL = @"
SELECT 
     [EntityName]
    ,[DeserializationName]
    ,[DeserializationLevel]
FROM [FW_ENTITY_DLEVEL]
WHERE [IsRemoved] = 0;";

                // Every non-removed level of every entity is read in a single query, with no
                // ordering.
                result = conn.Connection.Query<DeserializationLevelDescriptor>(SQL).ToList<IDeserializationLevelDescriptor>();
            }
            return result;
        }
        /// <summary>
        /// Returns a DeserializationLevelDescriptor by identified by given entityName and deserializationName parameters
        /// </summary>
        /// <param name="entityName">name of the entity</param>
        /// <param name="deserializationName">name of the deserialization level</param>
        /// <exception cref="System.ArgumentNullException">entityName or deserializationName are null or empty</exception>
        public IDeserializationLevelDescriptor FindDeserializationLevel(string entityName, string deserializationName)
        {
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }
            // The pair is checked in order, so a bad entityName is reported first.
            if (string.IsNullOrEmpty(deserializationName))
            {
                throw new ArgumentNullException("deserializationName");
            }

            IDeserializationLevelDescriptor result;
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string SQL = @"
SELECT 
     [EntityName]
    ,[DeserializationName]
    ,[DeserializationLevel]
FROM [FW_ENTITY_DLEVEL]
WHERE [EntityName] = @entityName
AND [DeserializationName] = @deserializationName
AND [IsRemoved] = 0;";

                // SingleOrDefault yields null when no active row matches and throws
                // InvalidOperationException when more than one active row has the same entity and
                // deserialization name.
                result = conn.Connection.Query<DeserializationLevelDescriptor>(SQL, new { entityName, deserializationName }).SingleOrDefault();
            }
            return result;
        }
        #endregion

        #region Implementazione di IDescriptorsDal per ComponentDescriptor
        /// <summary>
        /// Gets the component group descriptor.
        /// </summary>
        /// <param name="groupName">Name of the group.</param>
        /// <returns>if found a instance of <see cref="IComponentGroupDescriptor" />, otherwise <c>null</c>.</returns>
        /// <exception cref="System.ArgumentNullException">groupName is null or empty</exception>
        public IComponentGroupDescriptor GetComponentGroupDescriptor(string groupName)
        {
            if (string.IsNullOrEmpty(groupName))
            {
                // Null and empty group names are rejected before a connection is opened.
                throw new ArgumentNullException("groupName");
            }

            IComponentGroupDescriptor result;
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // TOP 1 limits the result to one row, so the SingleOrDefault below cannot fail on
                // duplicates. Without ORDER BY, which duplicate is returned is not defined. No
                // IsRemoved filter is applied here.
                const string SQL =
@"
SELECT TOP 1
     [GroupName]
    ,[Description]
    ,[CustomizationLevel]
FROM [FW_META_COMPONENT_GROUP]
WHERE [GroupName] = @groupName;";

                result = conn
                    .Connection
                    .Query<ComponentGroupDescriptor>(SQL, new { groupName })
                    .SingleOrDefault();
            }
            // Null means no group with that name exists.
            return result;
        }

        /// <summary>
        /// Reads the component descriptor.
        /// </summary>
        /// <param name="componentName">Name of the component.</param>
        /// <returns>if found a instance of <see cref="IComponentDescriptor" />, otherwise <c>null</c>.</returns>
        /// <exception cref="System.ArgumentNullException">componentName is null or emty</exception>
        public IComponentDescriptor ReadComponentDescriptor(string componentName)
        {
            if (string.IsNullOrEmpty(componentName))
            {
                // Null and empty component names are rejected before a connection is opened.
                throw new ArgumentNullException("componentName");
            }

            IComponentDescriptor result;
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // As with the group lookup, TOP 1 keeps SingleOrDefault from throwing, and no
                // IsRemoved filter is applied.
                const string SQL = @"
SELECT TOP 1
     [ComponentName]
    ,[Description]
    ,[GroupName]
    ,[CustomizationLevel]
FROM [FW_META_COMPONENT]
WHERE [ComponentName] = @componentName;";

                result = conn
                    .Connection
                    .Query<ComponentDescriptor>(SQL, new { componentName })
                    .SingleOrDefault();

            }
            return result;
        }
        #endregion

        #region Implementazione di IDescriptorLoader

        /// <summary>
        /// Reads the controller descriptor.
        /// </summary>
        /// <param name="controllerName">Name of the controller to retrieve from descriptors repository.</param>
        /// <returns>An instance of <see cref="IControllerDescriptor" /> or <c>null</c>.
        /// </returns>
        public IControllerDescriptor ReadControllerDescriptor(string controllerName)
        {
            // controllerName is not validated here. A name with no active row simply yields null.
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string SQL = @"
SELECT [ControllerName]
      ,[ControllerType]
      ,[BaseClassName]
      ,[ComponentName]
      ,[ManagerName]
FROM [FW_META_CONTROLLER]
WHERE [ControllerName] = @controllerName
AND [IsRemoved] = 0;";

                // FirstOrDefault takes the first row if several active rows share the name.
                var metaController = conn
                    .Connection
                    .Query<MetaController>(SQL, new { controllerName })
                    .FirstOrDefault();

                // A missing or removed controller returns null without loading manager or DTO
                // data.
                if (metaController == null)
                {
                    return null;
                }

                // The stored type is cast through int into the enum, and the value is not checked
                // against the enum's defined members.
                var retVal = new ControllerDescriptor()
                {
                    ControllerName = metaController.ControllerName,
                    ControllerType = (EmbeddedControllerTypeEnum)((int)metaController.ControllerType),
                    BaseClassName = metaController.BaseClassName,
                    ComponentName = metaController.ComponentName,
                    ManagerName = metaController.ManagerName,
                };
                // FillController runs while this method's connection is still inside its using
                // block, and it opens its own wrapper to load the manager and DTO.
                this.FillController(retVal);
                return retVal;
            }
        }

        #region Internals

        /// <summary>
        /// Fills the controller object with details
        /// </summary>
        /// <param name="descriptor">descriptor for the searched controller</param>
        private void FillController(IControllerDescriptor descriptor)
        {
            // Loads the manager named on the descriptor and attaches it, together with its DTO
            // graph.
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string SQL = @"
SELECT [ManagerName]
      ,[ManagerType]
      ,[BaseClassName]
      ,[DTOName]
FROM [FW_META_MANAGER]
WHERE [ManagerName] = @managerName
AND [IsRemoved] = 0;";

                // If descriptor.ManagerName is null, Dapper sends NULL, "= NULL" matches nothing,
                // and the method returns early below.
                var metaManager = conn
                    .Connection
                    .Query<MetaManager>(SQL, new { managerName = descriptor.ManagerName })
                    .FirstOrDefault();

                if (metaManager == null)
                {
                    // A missing or removed manager leaves ManagerDescriptor unset and raises no
                    // error.
                    return;
                }

                // ManagerType is converted through int the same way as the controller type.
                var manager = new ManagerDescriptor()
                {
                    ManagerName = metaManager.ManagerName,
                    ManagerType = (EmbeddedManagerTypeEnum)((int)metaManager.ManagerType),
                    BaseClassName = metaManager.BaseClassName,
                    DTOName = metaManager.DTOName,
                };
                // The DTO is read through the public path, so its relations are loaded too. A
                // missing DTO leaves DTODescriptor null.
                manager.DTODescriptor = this.ReadDTODescriptor(metaManager.DTOName);
                // The manager is attached only after its DTO lookup has finished.
                descriptor.ManagerDescriptor = manager;
            }
        }

        #endregion Internals

        #region Varie

        /// <summary>
        /// Reads the names of the controller descriptors by component.
        /// </summary>
        /// <param name="componentName">Name of the component.</param>
        /// <returns>The list of the names or an empty list if not found.</returns>
        public IList<string> ReadControllerDescriptorNamesByComponent(string componentName)
        {
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // Only active controllers belonging to the component are listed.
                const string SQL = @"SELECT [ControllerName] FROM [FW_META_CONTROLLER] WHERE [ComponentName] = @componentName AND [IsRemoved] = 0";

                // An unknown component yields an empty list, not null.
                return conn
                    .Connection
                    .Query<string>(SQL, new { componentName })
                    .ToList();
            }
        }

        #endregion Varie

        #region DTO

        /// <summary>
        /// Reads the Data Transfer Object associated with the given DTO name, including all the needed properties.
        /// </summary>
        /// <param name="dtoName">name of the DTO.</param>
        /// <returns>An instance of <see cref="IDTODescriptor" /> or <c>null</c>.</returns>
        public IDTODescriptor ReadDTODescriptor(string dtoName)
        {
            // The root DTO is always read with its relations.
            return this.ReadDTODescriptorInternal(dtoName, true);
        }

        /// <summary>
        /// includeRelations decides whether FillDTO follows FW_DTO_RELATION rows or stops after the
        /// properties.
        /// </summary>
        private IDTODescriptor ReadDTODescriptorInternal(string dtoName, bool includeRelations)
        {
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string SQL = @"
SELECT [DTOName]
      ,[DTOType]
      ,[EntityName]
FROM [FW_DTO_DEFINITION]
WHERE [DTOName] = @dtoName
AND [IsRemoved] = 0;";

                // FirstOrDefault takes the first active definition when several share the name.
                var dtoDefinition = conn.Connection.Query<MetaDTO>(SQL, new { dtoName }).FirstOrDefault();
                if (dtoDefinition == null)
                {
                    // A missing or removed DTO yields null, and FillDTO is never called for it.
                    return null;
                }
                var result = new DTODescriptor()
                {
                    DTOName = dtoDefinition.DTOName,
                    DTOType = (EmbeddedDTOTypeEnum)(int)dtoDefinition.DTOType,
                    EntityName = dtoDefinition.EntityName
                };
                // The properties, and possibly the relations, are filled while this method's
                // connection is still open.
                this.FillDTO(result, includeRelations);

                return result;
            }
        }

        #endregion DTO

        private void FillDTO(IDTODescriptor descriptor, bool includeRelations)
        {
            if (descriptor == null)
            {
                // A null descriptor is ignored, so callers may pass a failed lookup through
                // unchanged.
                return;
            }
            // ActivationInfo is set before any property or relation rows are read, from the DTO
            // name and the component name looked up for it.
            descriptor.ActivationInfo = ApplicationFactory.AlyanteApplication.CreateDTOActivationInfo(descriptor.DTOName, this.ReadComponentNameByDTOName(descriptor.DTOName));

            // QueryMultiple sends both SELECTs in one batch. The result sets must be read in the
            // same order they appear in the SQL.
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            using (var results = conn.Connection.QueryMultiple(@"
SELECT [DTOName]
      ,[PropertyName]
      ,[EntityName]
      ,[EntityPropertyName]
FROM [FW_DTO_ELEMENT]
WHERE [DTOName] = @dtoName
AND [IsRemoved] = 0
ORDER BY [PropertyName];

SELECT [PrincipalDTOName]
      ,[RelatedDTOName]
      ,[DTOPrincipalNavigationPropertyName]
      ,[EntityPrincipalNavigationPropertyName]
      ,[IsExternal]
FROM [FW_DTO_RELATION]
WHERE [PrincipalDTOName] = @dtoName
AND [IsRemoved] = 0
ORDER BY [DTOPrincipalNavigationPropertyName];", new { dtoName = descriptor.DTOName }))
            {
                // Both sets are read fully here, before the relation loop makes nested calls that
                // open their own connections and readers.
                var properties = results.Read<MetaDTOProperty>().ToList();
                var relations = results.Read<MetaDTORelation>().ToList();

                // Properties are added in PropertyName order, as returned by the first SELECT.
                foreach (var property in properties)
                {
                    var dtoProperty = new DTOPropertyDescriptor()
                    {
                        DTOName = property.DTOName,
                        PropertyName = property.PropertyName,
                        EntityName = property.EntityName,
                        EntityPropertyName = property.EntityPropertyName,
                    };
                    descriptor.Properties.Add(dtoProperty);
                }

                if (!includeRelations)
                {
                    // When relations are excluded, the second result set has already been read and
                    // is simply discarded.
                    return;
                }

                foreach (var relation in relations)
                {
                    var dtoRelation = new DTORelationDescriptor();
                    // Each relation points back to the descriptor being filled, as well as
                    // carrying its name.
                    dtoRelation.PrincipalDTO = descriptor;
                    dtoRelation.PrincipalDTOName = descriptor.DTOName;
                    // The related DTO is loaded with its own relations unless this link is
                    // external. Example: A to B (not external) to C (external) gives A a fully
                    // loaded B, while B's C has only its properties. Recursion stops only where a
                    // chain of non-external links ends or reaches an external one.
                    dtoRelation.RelatedDTO = this.ReadDTODescriptorInternal(relation.RelatedDTOName, !relation.IsExternal);
                    dtoRelation.RelatedDTOName = relation.RelatedDTOName;
                    dtoRelation.DTOPrincipalNavigationPropertyName = relation.DTOPrincipalNavigationPropertyName;
                    dtoRelation.EntityPrincipalNavigationPropertyName = relation.EntityPrincipalNavigationPropertyName;
                    dtoRelation.IsExternal = relation.IsExternal;
                    // Relations are added in DTOPrincipalNavigationPropertyName order. A related
                    // DTO that no longer exists still yields a relation, with RelatedDTO set to
                    // null.
                    descriptor.Relations.Add(dtoRelation);
                }
            }

        }

        #endregion
    }
}
