/*
 * Reads and writes two kinds of records through the current ServerSession's connection provider:
 * query descriptors and UI component settings. Query descriptors are stored by Guid in
 * FW_QUERY_DESCRIPTORS, and FW_QUERY_DESCRIPTORS_REPOSITORY links names and customization levels
 * to those ids. The publish and delete methods run their commands in order inside the scope from
 * GetTransactionScope, and call Complete only after every command has run. Component settings are
 * always filtered by component, context, the company number from AziendaCorrente and IsRemoved,
 * except the lookup by Id, which matches on Id alone. They are also filtered by user or group, and
 * reading another group's rows requires IsCurrentUserAdministrator.
 */
namespace SolraDex.AlyCE.MetaData.Descriptors
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.Data.Common;
    using System.Linq;
    using System.Transactions;
    using Dapper;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.AlyCE.MetaData.Utilities;

    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        #region queries
        public string FindEntityNameFromAttributiEstesiTipo(short extendedAttributesType)
        {
            // Zero is the only value rejected, and it raises ArgumentNullException rather than
            // ArgumentException; negative values reach the query.
            if (extendedAttributesType == 0)
                throw new ArgumentNullException("extendedAttributesType");

            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorProvider - Get Entity Name From Attributi Estesi Tipo with Name {0}", extendedAttributesType);

            const string sql =
            @"
SELECT [EntityName]
FROM [FW_ENTITY_DEFINITION] 
WHERE ExtendedAttributesType = @extendedAttributesType AND IsRemoved = 0;";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // The dynamic row is read with FirstOrDefault and the SQL has no ORDER BY, so if
                // several live entities share this type, which EntityName comes back is not fixed.
                var result = p.Connection.Query(sql, new { extendedAttributesType = extendedAttributesType }).FirstOrDefault();
                if(result == null)
                    throw new KeyNotFoundException(String.Format("EntityName non trovato per attributi estesi tipo {0}", extendedAttributesType));

                // EntityName is read from a dynamic row, so a schema change that drops or renames
                // the column fails here at run time, not at compile time.
                return result.EntityName;
            }
        }

        public IList<Guid> GetAllQueryIds()
        {
            const string sql =
            @"
SELECT [Id]   
FROM [FW_QUERY_DESCRIPTORS]
ORDER BY [Id] ASC;";

            // ToList runs inside the using, so the ids are materialized before the connection
            // wrapper is disposed.
            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                return p.Connection.Query<Guid>(sql).ToList();
        }

        public IList<IQueryDescriptorItemDescriptor> GetAllQueries()
        {
            const string sql =
            @"
SELECT 
    [Id]
   ,[Description]
   ,[Xml]
FROM [FW_QUERY_DESCRIPTORS]
ORDER BY [Id] ASC;";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                return p.Connection.Query<QueryDescriptorItemDescriptor>(sql).ToList().Cast<IQueryDescriptorItemDescriptor>().ToList();
        }

        public IQueryDescriptorItemDescriptor GetQuery(Guid id)
        {
            const string sql =
            @"
SELECT 
    [Id]
   ,[Description]
   ,[Xml]
FROM [FW_QUERY_DESCRIPTORS]
WHERE [Id] = @id;";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                return p.Connection.Query<QueryDescriptorItemDescriptor>(sql, new { id }).SingleOrDefault();
        }

        public IList<IQueryDescriptorItemDescriptor> FindQueries(string queryName)
        {
            if (string.IsNullOrEmpty(queryName))
                throw new ArgumentNullException("queryName");

            const string sql =
            @"
SELECT 
     qr.[Id]
    ,qr.[Description]
    ,qr.[Xml]
    ,lr.[CustomizationLevel]
FROM [FW_QUERY_DESCRIPTORS] qr
INNER JOIN [FW_QUERY_DESCRIPTORS_REPOSITORY] lr
	ON qr.[Id] = lr.[QueryId]
WHERE lr.[QueryName] = @queryName
AND lr.[IsRemoved] = 0
ORDER BY lr.[Id] DESC;";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                return p.Connection.Query<QueryDescriptorItemDescriptor>(sql, new { queryName }).Cast<IQueryDescriptorItemDescriptor>().ToList();
        }

        public IQueryDescriptorItemDescriptor GetQuery(string queryName)
        {
            if (string.IsNullOrEmpty(queryName))
                throw new ArgumentNullException("queryName");

            const string sql =
            @"
SELECT
     qr.[Id]
    ,qr.[Description]
    ,qr.[Xml]
    ,lr.[CustomizationLevel]
FROM [FW_QUERY_DESCRIPTORS] qr
INNER JOIN [FW_QUERY_DESCRIPTORS_REPOSITORY] lr
	ON qr.[Id] = lr.[QueryId]
WHERE lr.[QueryName] = @queryName
AND lr.[IsRemoved] = 0
ORDER BY lr.[Id] DESC;";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // Reads the same rows as FindQueries; the descending order from SQL is only a
                // starting point, because the comparer below decides the final order.
                var list = p.Connection.Query<QueryDescriptorItemDescriptor>(sql, new { queryName }).ToList();
                // List.Sort is not stable, so rows the comparer treats as equal need not keep the
                // descending-Id order from SQL; FirstOrDefault then returns null on an empty list.
                list.Sort(new QueryDescriptorComparer());

                return list.FirstOrDefault();
            }
        }

        public void PublishQuery(IQueryDescriptorItemDescriptor item)
        {
            if (item == null)
                throw new ArgumentNullException("item");

            // Normalizes the caller's item in place before saving: a null or empty Description
            // becomes a placeholder text, so the caller sees the changed value afterwards.
            if (string.IsNullOrEmpty(item.Description))
            {
                item.Description = "no description provided";
            }
            else
            {

                // Example: a 300-character description keeps its first 255 characters and a
                // warning with the shortened text is logged.
                if (item.Description.Length > 255)
                {
                    item.Description = item.Description.Substring(0, 255);
                    Logger.Warn("description too long, truncated to '{0}'", item.Description);
                }
            }

            // An upsert keyed on Id: an existing row gets its Description and Xml replaced,
            // otherwise a new row is inserted; setting Id in the UPDATE writes the same value
            // back.
            const string sql =
            @"
IF EXISTS
(
	SELECT [Id]
	FROM [FW_QUERY_DESCRIPTORS] 
	WHERE [Id] = @id
)
	UPDATE [FW_QUERY_DESCRIPTORS] 
	SET 
		[Id] = @id, 
		[Description] = @desc, 
		[Xml] = @xml
	WHERE [Id] = @id
ELSE
	INSERT INTO [FW_QUERY_DESCRIPTORS]
	(
		[Id], 
		[Description],
		[Xml]
	)
	VALUES
	(
		@id,
		@desc, 
		@xml
	);";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
            using (DbCommand cmd = p.Connection.CreateCommand())
            {
                cmd.CommandText = sql;

                // Parameter names carry no @ prefix; they are matched to the @id, @xml and @desc
                // placeholders in the SQL by name.
                var pIdH = cmd.CreateParameter();
                pIdH.ParameterName = "id";
                pIdH.Value = item.Id;
                cmd.Parameters.Add(pIdH);

                var pXml = cmd.CreateParameter();
                pXml.ParameterName = "xml";
                pXml.Value = item.Xml;
                cmd.Parameters.Add(pXml);

                var pDesc = cmd.CreateParameter();
                pDesc.ParameterName = "desc";
                pDesc.Value = item.Description;
                cmd.Parameters.Add(pDesc);

                cmd.ExecuteNonQuery();
            }
        }

        public void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item, string description)
        {
            if (item == null)
                throw new ArgumentNullException("item");

            const string sql =
            @"
IF NOT EXISTS
(
	SELECT TOP 1 1 
    FROM [FW_QUERY_DESCRIPTORS_REPOSITORY]
	WHERE [QueryName] = @pQueryName 
    AND [QueryId] =  @pQueryId 
)
INSERT INTO [FW_QUERY_DESCRIPTORS_REPOSITORY]
(
    [QueryName]
    ,[QueryId]
    ,[IsRemoved]
    ,[CustomizationLevel]
)
VALUES
(
    @pQueryName
    ,@pQueryId 
    ,0
    ,@pLevel
);";

            // The descriptor upsert and the name registration run in one scope; an exception in
            // either skips Complete, so the scope is disposed without completing.
            using (var scope = GetTransactionScope())
            {
                // The passed description overwrites item.Description, and PublishQuery may then
                // replace or truncate it, so the stored text can differ from the argument.
                item.Description = description;
                PublishQuery(item);

                if (Logger.IsDebugEnabled())
                    Logger.Debug("DescriptorProvider - Registering query '{0}' as name '{1}'", item.Id, item.QueryName);

                // A new wrapper is taken for the registration insert after PublishQuery has
                // disposed its own; both run inside the same scope.
                using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                using (DbCommand cmd = p.Connection.CreateCommand())
                {
                    cmd.CommandText = sql;

                    var pQueryNameH = cmd.CreateParameter();
                    pQueryNameH.ParameterName = "pQueryName";
                    pQueryNameH.Value = item.QueryName;
                    cmd.Parameters.Add(pQueryNameH);

                    var pQueryIdH = cmd.CreateParameter();
                    pQueryIdH.ParameterName = "pQueryId";
                    pQueryIdH.Value = item.Id;
                    cmd.Parameters.Add(pQueryIdH);

                    var pTypeQuery = cmd.CreateParameter();
                    pTypeQuery.ParameterName = "pLevel";
                    pTypeQuery.Value = item.CustomizationLevel;
                    cmd.Parameters.Add(pTypeQuery);

                    // The insert is skipped when the (QueryName, QueryId) pair already exists,
                    // whatever its IsRemoved flag; an existing pair keeps its old
                    // CustomizationLevel even if item.CustomizationLevel differs.
                    cmd.ExecuteNonQuery();
                }

                scope.Complete();
            }
        }

        public void DeleteNamedQuery(INamedQueryDescriptorItemDescriptor item)
        {
            if (item == null)
                throw new ArgumentNullException("item");

            // Only the registration matching name, id and customization level is removed;
            // registrations of the same name at other levels stay.
            const string sql =
            @"
IF EXISTS
(
	SELECT 1 
    FROM [FW_QUERY_DESCRIPTORS_REPOSITORY]
	WHERE [QueryName] = @pQueryName
    AND [QueryId] = @pQueryId
    AND [CustomizationLevel] = @pLevel
)
DELETE [FW_QUERY_DESCRIPTORS_REPOSITORY]
WHERE [QueryName] = @pQueryName
AND [QueryId] =  @pQueryId
AND [CustomizationLevel] = @pLevel";

            // The log line is written before the scope is opened, so it appears even if the delete
            // later fails.
            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - Deleting query descriptor item '{0}' as named '{1}'", item.Id, item.QueryName);

            using (var scope = GetTransactionScope())
            {
                using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                using (DbCommand cmd = p.Connection.CreateCommand())
                {
                    cmd.CommandText = sql;

                    var pQueryNameH = cmd.CreateParameter();
                    pQueryNameH.ParameterName = "pQueryName";
                    pQueryNameH.Value = item.QueryName;
                    cmd.Parameters.Add(pQueryNameH);

                    var pQueryIdH = cmd.CreateParameter();
                    pQueryIdH.ParameterName = "pQueryId";
                    pQueryIdH.Value = item.Id;
                    cmd.Parameters.Add(pQueryIdH);

                    var pTypeQuery = cmd.CreateParameter();
                    pTypeQuery.ParameterName = "pLevel";
                    pTypeQuery.Value = item.CustomizationLevel;
                    cmd.Parameters.Add(pTypeQuery);

                    // The IF EXISTS guard means a missing registration is not an error: nothing is
                    // deleted and the method goes on to the check below.
                    cmd.ExecuteNonQuery();
                }

                // DeleteQuery runs only when no other registration still points to this id, and
                // then removes the descriptor itself.
                bool stillRegistered;
                // The check ignores QueryName, CustomizationLevel and IsRemoved, so any remaining
                // row for this id, even a removed one, keeps the descriptor alive.
                using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                    stillRegistered = p.Connection.Query<int>("SELECT TOP(1) 1 FROM [FW_QUERY_DESCRIPTORS_REPOSITORY] WHERE [QueryId] = @id;", new { id = item.Id }).Any();

                if (!stillRegistered)
                    DeleteQuery(item.Id);

                scope.Complete();
            }
        }

        /// <summary>
        /// Deletes every registration for the id, then deletes the descriptor if no registration
        /// remains, all on one connection and inside one scope.
        /// </summary>
        public bool DeleteQuery(Guid id)
        {
            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - Delete query with id '{0}'", id);

            bool result;
            using (var scope = GetTransactionScope())
            {
                using (var p = ServerSession.Current.ConnectionProvider.Wrap())
                {
                    var connection = p.Connection;

                    using (DbCommand cmd = connection.CreateCommand())
                    {
                        // delete relations
                        string sql = @"
DELETE [FW_QUERY_DESCRIPTORS_REPOSITORY] 
WHERE [QueryId] = @id;";

                        cmd.CommandText = sql;
                        var pId = cmd.CreateParameter();
                        pId.ParameterName = "id";
                        pId.Value = id;
                        cmd.Parameters.Add(pId);

                        // Registrations are removed first so the guarded descriptor delete that
                        // follows finds none left for this id.
                        cmd.ExecuteNonQuery();
                    }

                    using (DbCommand cmd = connection.CreateCommand())
                    {
                        // delete queries
                        string sql = @"
IF NOT EXISTS
(
	SELECT TOP(1) 1 
    FROM [FW_QUERY_DESCRIPTORS_REPOSITORY]
    WHERE [QueryId] = @id
)
DELETE [FW_QUERY_DESCRIPTORS] 
WHERE [Id] = @id;";

                        cmd.CommandText = sql;
                        var pId = cmd.CreateParameter();
                        pId.ParameterName = "id";
                        pId.Value = id;
                        cmd.Parameters.Add(pId);

                        cmd.ExecuteNonQuery();
                    }

                    using (DbCommand cmd = connection.CreateCommand())
                    {
                        string sql = @"
	SELECT TOP 1 1 
    FROM [FW_QUERY_DESCRIPTORS_REPOSITORY]
    WHERE [QueryId] = @id";

                        cmd.CommandText = sql;
                        var pId = cmd.CreateParameter();
                        pId.ParameterName = "id";
                        pId.Value = id;
                        cmd.Parameters.Add(pId);

                        // ExecuteScalar returns null when the SELECT yields no row, so result is
                        // true when no registration for the id remains; it does not report whether
                        // a descriptor row existed.
                        result = cmd.ExecuteScalar() == null;
                    }
                }

                scope.Complete();
            }

            return result;
        }
        #endregion

        #region uicomponentsettings
        /// <summary>
        /// Converts the session's CompanyCode to the IdDitta filter used by every settings query.
        /// </summary>
        int AziendaCorrente
        {
            get
            {
                string aziendaCorrenteS = ServerSession.Current.UserConfiguration.CompanyCode;
                // A null or empty CompanyCode maps to 0, so settings stored with IdDitta 0 are the
                // ones matched.
                if ((aziendaCorrenteS ?? "").Length == 0)
                    return 0;

                // Example: "012" gives 12. Non-numeric text makes Convert.ToInt32 throw
                // FormatException, and values beyond the Int32 range throw OverflowException.
                return Convert.ToInt32(aziendaCorrenteS);
            }
        }

        /// <summary>
        /// Both ComponentName and ContextName must be non-empty; the result mixes the chosen
        /// group's rows and the current user's own rows for the current company, newest Id first.
        /// </summary>
        public IList<IComponentSettingsItemDescriptor> GetAllComponentSettings(IComponentSettingsSearchDescriptor search)
        {
            if (search == null)
                throw new ArgumentNullException("search");

            if (String.IsNullOrEmpty(search.ComponentName))
                throw new ArgumentException("search.ComponentName");

            if (String.IsNullOrEmpty(search.ContextName))
                throw new ArgumentException("search.ContextName");

            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - GetAllComponentSettings '{0}'", search);

            var session = ServerSession.Current;

            IUserAccount account = session.UserAccount;

            int idCurrentUser = account.UserId;
            int idCurrentUserGroup = account.UserGroup.Id;

            // Example: with the user in group 5, IdGruppo null or 5 queries group 5; IdGruppo 7 is
            // allowed only if IsCurrentUserAdministrator is true, otherwise ApplicationException
            // is thrown.
            int queryGroup = search.IdGruppo ?? idCurrentUserGroup;
            if (queryGroup != idCurrentUserGroup && !IsCurrentUserAdministrator())
                throw new ApplicationException("You are not an Administrator. You can't load not preferred group settings.");

            const string sql =
            @"
SELECT [Id]
   ,[ComponentName]
   ,[ContextName]
   ,[ItemName]
   ,[SerializedData]
   ,[IdUtente]
   ,[IdGruppo]
FROM [FW_COMPONENTS_SETTINGS_REPOSITORY]
WHERE [ComponentName] = @componentName 
AND [ContextName] = @contextName
AND ([IdGruppo] = @idGruppo OR [IdUtente] = @idUtente)
AND [IdDitta] = @idDitta
AND [IsRemoved] = 0
ORDER BY [Id] DESC;";

            using (var p = session.ConnectionProvider.Wrap())
                return p.Connection.Query<ComponentSettingsItemDescriptor>(sql, new
                {
                    componentName = search.ComponentName,
                    contextName = search.ContextName,
                    idUtente = idCurrentUser,
                    idGruppo = queryGroup,
                    idDitta = this.AziendaCorrente
                }).ToList<IComponentSettingsItemDescriptor>();
        }

        /// <summary>
        /// Resolves one named setting by trying the current user's own row first and falling back
        /// to the row of the user's own group; returns null if neither exists.
        /// </summary>
        public IComponentSettingsItemDescriptor GetComponentSettings(IComponentSettingsBaseSearchDescriptor search, string itemName)
        {
            if (search == null)
                throw new ArgumentNullException("search");

            if (String.IsNullOrEmpty(itemName))
                throw new ArgumentNullException("itemName");

            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - GetComponentSettings '{0}'-'{1}'", search, itemName);

            ServerSession serverSession = ServerSession.Current;
            IUserAccount account = serverSession.UserAccount;

            int aziendaCorrente = this.AziendaCorrente;
            int idCurrentUser = account.UserId;

            IConnectionProvider cp = serverSession.ConnectionProvider;

            // TOP 1 with ORDER BY Id DESC picks the newest matching row, so the SingleOrDefault
            // below never sees more than one row and cannot throw for duplicates.
            const string querySql =
            @"
SELECT TOP 1 
     [Id]
    ,[ComponentName]
    ,[ContextName]
    ,[ItemName]
    ,[IdUtente]
    ,[SerializedData]
FROM [FW_COMPONENTS_SETTINGS_REPOSITORY]
WHERE [ItemName] = @pItemName
AND [ComponentName] = @pComponentName 
AND [ContextName] = @pContextName
AND [IdUtente] = @pIdUtente
AND [IdDitta] = @pIdDitta
AND [IsRemoved] = 0
ORDER BY [Id] DESC;";

            using (var p = cp.Wrap())
            {
                IComponentSettingsItemDescriptor desc = p.Connection
                    .Query<ComponentSettingsItemDescriptor>(querySql, new
                    {
                        pItemName = itemName,
                        pComponentName = search.ComponentName,
                        pContextName = search.ContextName,
                        pIdUtente = idCurrentUser,
                        pIdDitta = aziendaCorrente
                    }).SingleOrDefault();

                if (desc != null)
                    return desc;
            }

            // The fallback always uses the account's own group; this overload takes a base search
            // descriptor, so no group override is applied here.
            int idCurrentUserGroup = account.UserGroup.Id;

            const string groupSql =
            @"
SELECT TOP 1 
     [Id]
    ,[ComponentName]
    ,[ContextName]
    ,[ItemName]
    ,[IdGruppo]
    ,[SerializedData]
FROM [FW_COMPONENTS_SETTINGS_REPOSITORY]
WHERE [ItemName] = @pItemName
AND [ComponentName] = @pComponentName 
AND [ContextName] = @pContextName
AND [IdGruppo] = @pIdGruppo
AND [IdDitta] = @idDitta
AND [IsRemoved] = 0
ORDER BY [Id] DESC;";

            using (var p = cp.Wrap())
            {
                IComponentSettingsItemDescriptor desc = p.Connection
                    .Query<ComponentSettingsItemDescriptor>(groupSql, new
                    {
                        pItemName = itemName,
                        pComponentName = search.ComponentName,
                        pContextName = search.ContextName,
                        pIdGruppo = idCurrentUserGroup,
                        idDitta = aziendaCorrente
                    }).SingleOrDefault();

                if (desc != null)
                    return desc;
            }

            return null;
        }

        public IComponentSettingsItemDescriptor GetComponentSettings(int id)
        {
            // Id 0 is rejected with ArgumentNullException; any other value, including negatives,
            // is queried.
            if (id == 0)
                throw new ArgumentNullException("id");

            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - GetComponentSettings '{0}'", id);

            // Matches on Id alone, without the IsRemoved, company, user or group conditions the
            // other settings lookups apply.
            const string querySql = "SELECT TOP 1 [Id],[ComponentName],[ContextName],[ItemName],[SerializedData] \r\n" +
                                    "FROM [FW_COMPONENTS_SETTINGS_REPOSITORY] WHERE [Id] = @pId";

            using (var p = ServerSession.Current.ConnectionProvider.Wrap())
            {
                IComponentSettingsItemDescriptor desc = p.Connection
                    .Query<ComponentSettingsItemDescriptor>(querySql, new { pId = id })
                    .SingleOrDefault();

                if (desc != null)
                    return desc;
            }

            return null;
        }

        /// <summary>
        /// Returns the newest live group setting for the item in the current company, with the same
        /// group override and administrator check as GetAllComponentSettings; returns null when no
        /// row matches.
        /// </summary>
        public IComponentSettingsItemDescriptor GetGroupComponentSettings(IComponentSettingsSearchDescriptor search, string itemName)
        {
            if (search == null)
                throw new ArgumentNullException("search");

            if (String.IsNullOrEmpty(itemName))
                throw new ArgumentNullException("itemName");

            if (Logger.IsDebugEnabled())
                Logger.Debug("DescriptorProvider - GetComponentSettings '{0}'-'{1}'", search, itemName);

            var session = ServerSession.Current;
            var account = session.UserAccount;
            var currentUser = account.UserGroup;
            int idCurrentUserGroup = currentUser.Id;
            
            // Example: IdGruppo null falls back to the caller's group; a different group id needs
            // administrator rights or ApplicationException is thrown.
            int queryGroup = search.IdGruppo ?? idCurrentUserGroup;
            if (queryGroup != idCurrentUserGroup && !IsCurrentUserAdministrator())
                throw new ApplicationException("You are not an Administrator. You can't load not preferred group settings.");

            const string sql =
            @"
SELECT TOP 1 
     [Id]
    ,[ComponentName]
    ,[ContextName]
    ,[ItemName]
    ,[IdGruppo]
    ,[SerializedData]
FROM [FW_COMPONENTS_SETTINGS_REPOSITORY]
WHERE [ItemName] = @pItemName
AND [ComponentName] = @pComponentName 
AND [ContextName] = @pContextName
AND [IdGruppo] = @pIdGruppo
AND [IdDitta] = @idDitta
AND [IsRemoved] = 0
ORDER BY [Id] DESC;";

            // Unlike GetComponentSettings there is no user-specific lookup; only the chosen
            // group's row is considered.
            using (var p = session.ConnectionProvider.Wrap())
                return p.Connection.Query<ComponentSettingsItemDescriptor>(sql, new
                {
                    pItemName = itemName,
                    pComponentName = search.ComponentName,
                    pContextName = search.ContextName,
                    pIdGruppo = queryGroup,
                    idDitta = this.AziendaCorrente
                }).SingleOrDefault();
        }
        #endregion
    }
}
