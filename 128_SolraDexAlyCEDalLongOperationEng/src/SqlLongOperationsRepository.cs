/*
 * Persists long-running operations in SQL tables and reads them back: one row in
 * FW_LongOperations, an optional row in FW_LongOperationParameters, one row per output in
 * FW_LongOperationOutputs, and trace rows in FW_LongOperationTrace. Publish writes the first three
 * tables as upserts on one connection inside one TransactionScope, so a failing step rolls back
 * the earlier ones. GetOperationById reads the same three tables and hands the raw rows to
 * Mapper.EntityToDTO. The queue methods CountEnqueuedWorks and FindNextTodoOperation select
 * runnable, unreserved rows, while FastStatusUpdate and FastReserveUpdate change a few columns of
 * an existing row. Each public method opens and disposes its own connection, logs any exception
 * and rethrows it unchanged.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Transactions;
using Dapper;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.LongOperationEngine;

namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    /// <summary>
    /// Connections come from the inherited CreateConnection and live only for the length of one
    /// method call. The only instance state is the dispose flag.
    /// </summary>
    internal class SqlLongOperationsRepository : BaseLongOperationsRepository, ILongOperationRepository
    {
        #region Private Fields

        // track whether Dispose has been called
        private bool _disposed;

        #endregion

        #region ILongOperationRepository Members

        /// <summary>
        /// Upserts the operation's main row, then its parameters row, then its output rows, and
        /// returns the same instance it was given without changing it. A null argument throws
        /// ArgumentNullException before any connection is made. Other missing fields are checked by
        /// the helpers, so they fail inside the transaction.
        /// </summary>
        public LongOperation Publish(LongOperation operation)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }

            try
            {
                //
                // trying to mantain 'atomic' the three insert of a 'long operation'
                //
                TransactionOptions txOptions = AbstractConnectionProvider.GetTransactionOptions();
                // TransactionScopeOption.Required joins the caller's ambient transaction if there
                // is one and otherwise starts a new one. The connection opened inside the scope
                // enlists in that transaction, so all three upserts commit or roll back together.
                using (TransactionScope txScope = new TransactionScope(TransactionScopeOption.Required, txOptions))
                {
                    using (IDbConnection conn = CreateConnection())
                    {
                        // Each helper demands an open connection and throws ArgumentException
                        // otherwise, so this Open must stay before the helper calls.
                        conn.Open();

                        // The main row goes first. The other two helpers key their rows on the
                        // same operation.Id.OperationId.
                        InternalPublishLongOperation(operation, conn);

                        InternalPublishLongOperationParameters(operation, conn);

                        InternalPublishLongOperationOutputs(operation, conn);
                    }

                    // Complete is reached only when all three helpers have returned. If any of
                    // them throws, the scope is disposed without being completed and the whole
                    // publish rolls back.
                    txScope.Complete();
                }

                return operation;
            }
            catch (Exception ex)
            {
                // The error is logged and then rethrown with a bare 'throw;', so the caller still
                // sees the original exception and its stack trace.
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Publish: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Runs a single IF EXISTS ... UPDATE ... ELSE INSERT batch keyed on Id, so calling it
        /// again for the same operation overwrites the row instead of adding a second one.
        /// </summary>
        private static void InternalPublishLongOperation(LongOperation operation, IDbConnection conn)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }
            // These checks come before the connection is used. ElaborationType is bound with no
            // DBNull fallback, and both executor objects are dereferenced by GetType() further
            // down.
            if (operation.ElaborationType == null)
            {
                throw new ArgumentException("'operation.ElaborationType' null", "operation");
            }
            if (operation.ExecutorUserAccount == null)
            {
                throw new ArgumentException("'operation.ExecutorUserAccount' null", "operation");
            }
            if (operation.ExecutorUserConfig == null)
            {
                throw new ArgumentException("'operation.ExecutorUserConfig' null", "operation");
            }
            if (conn == null)
            {
                throw new ArgumentNullException("conn");
            }
            if (conn.State != ConnectionState.Open)
            {
                throw new ArgumentException("'conn.State' NOT 'Open'", "conn");
            }

            using (IDbCommand command = conn.CreateCommand())
            {
                // The UPDATE branch sets every column except IsTemplate and IsFinalElabRequest.
                // Those two are written as 0 only by the INSERT branch, so republishing an
                // existing operation keeps whatever values they already hold.
                command.CommandText = @"
IF EXISTS
(
	SELECT
        [Id]
	FROM
        [FW_LongOperations]
	WHERE
        [Id] = @Id
)
    UPDATE
        [FW_LongOperations]
    SET
        [ElaborationType] = @ElaborationType
       ,[Description] = @Description
       ,[StarterUserName] = @StarterUserName
       ,[BizName] = @BizName
       ,[RequestDateTime] = @RequestDateTime
       ,[IsReserved] = @IsReserved
       ,[ExecutingStatus] = @ExecutingStatus
       ,[OperationResult] = @OperationResult
       ,[StartedTime] = @StartedTime
       ,[EndedTime] = @EndedTime
       ,[IsRunnable] = @IsRunnable
       ,[IsImmediate] = @IsImmediate
       ,[ExecutorUserAccount] = @ExecutorUserAccount
       ,[ExecutorUserConfig] = @ExecutorUserConfig
       ,[IsExclusiveExecutionRequest] = @IsExclusiveExecutionRequest
       ,[TreatAllWarningsAsError] = @TreatAllWarningsAsError
    WHERE
        [Id] = @Id
ELSE
    INSERT
    INTO [FW_LongOperations]
    (
        [Id]
       ,[ElaborationType]
       ,[Description]
       ,[StarterUserName]
       ,[BizName]
       ,[RequestDateTime]
       ,[IsReserved]
       ,[ExecutingStatus]
       ,[OperationResult]
       ,[StartedTime]
       ,[EndedTime]
       ,[IsRunnable]
       ,[IsImmediate]
       ,[ExecutorUserAccount]
       ,[ExecutorUserConfig]
       ,[IsExclusiveExecutionRequest]
       ,[TreatAllWarningsAsError]
       ,[IsTemplate]
       ,[IsFinalElabRequest]
    )
    VALUES
    (
        @Id
       ,@ElaborationType
       ,@Description
       ,@StarterUserName
       ,@BizName
       ,@RequestDateTime
       ,@IsReserved
       ,@ExecutingStatus
       ,@OperationResult
       ,@StartedTime
       ,@EndedTime
       ,@IsRunnable
       ,@IsImmediate
       ,@ExecutorUserAccount
       ,@ExecutorUserConfig
       ,@IsExclusiveExecutionRequest
       ,@TreatAllWarningsAsError
       ,0
       ,0
    )
;";

                IDbDataParameter paramId = command.CreateParameter();
                paramId.ParameterName = "Id";
                // OperationId, taken from the LongOperationId wrapper, is the key shared by all
                // three tables. The same value is bound as @Id in each helper.
                paramId.Value = operation.Id.OperationId;

                command.Parameters.Add(paramId);

                IDbDataParameter paramElabType = command.CreateParameter();
                paramElabType.ParameterName = "ElaborationType";
                paramElabType.Value = operation.ElaborationType;

                command.Parameters.Add(paramElabType);

                IDbDataParameter paramDesc = command.CreateParameter();
                paramDesc.ParameterName = "Description";
                // Description is optional here. A null value is replaced by DBNull.Value so the
                // column is written as SQL NULL.
                paramDesc.Value = (object)operation.Description ?? DBNull.Value;

                command.Parameters.Add(paramDesc);

                IDbDataParameter paramStarter = command.CreateParameter();
                paramStarter.ParameterName = "StarterUserName";
                paramStarter.Value = operation.StarterUserName;

                command.Parameters.Add(paramStarter);

                IDbDataParameter paramBizName = command.CreateParameter();
                paramBizName.ParameterName = "BizName";
                paramBizName.Value = operation.BizName;

                command.Parameters.Add(paramBizName);

                IDbDataParameter paramRequest = command.CreateParameter();
                paramRequest.ParameterName = "RequestDateTime";
                paramRequest.Value = operation.RequestDateTime;

                command.Parameters.Add(paramRequest);

                IDbDataParameter paramReserved = command.CreateParameter();
                paramReserved.ParameterName = "IsReserved";
                // Booleans are sent as the integers 1 and 0. IsRunnable, IsImmediate,
                // IsExclusiveExecutionRequest and TreatAllWarningsAsError below use the same
                // conversion.
                paramReserved.Value = (operation.IsReserved ? 1 : 0);

                command.Parameters.Add(paramReserved);

                IDbDataParameter paramExec = command.CreateParameter();
                paramExec.ParameterName = "ExecutingStatus";
                // Enums are stored as their integer value; for example, a status whose underlying
                // value is 3 writes 3. CountEnqueuedWorks later compares this column numerically
                // against 100.
                paramExec.Value = (int)operation.ExecutingStatus;

                command.Parameters.Add(paramExec);

                IDbDataParameter paramResult = command.CreateParameter();
                paramResult.ParameterName = "OperationResult";
                paramResult.Value = (int)operation.OperationResult;

                command.Parameters.Add(paramResult);

                IDbDataParameter paramStarted = command.CreateParameter();
                paramStarted.ParameterName = "StartedTime";
                // An unset nullable time maps to DBNull.Value, so an operation that has not
                // started stores NULL instead of a placeholder date. EndedTime below follows the
                // same rule.
                if (operation.StartedTime.HasValue)
                {
                    paramStarted.Value = operation.StartedTime.Value;
                }
                else
                {
                    paramStarted.Value = DBNull.Value;
                }

                command.Parameters.Add(paramStarted);

                IDbDataParameter paramEnded = command.CreateParameter();
                paramEnded.ParameterName = "EndedTime";
                if (operation.EndedTime.HasValue)
                {
                    paramEnded.Value = operation.EndedTime.Value;
                }
                else
                {
                    paramEnded.Value = DBNull.Value;
                }

                command.Parameters.Add(paramEnded);

                IDbDataParameter paramRunnable = command.CreateParameter();
                paramRunnable.ParameterName = "IsRunnable";
                paramRunnable.Value = (operation.IsRunnable ? 1 : 0);

                command.Parameters.Add(paramRunnable);

                IDbDataParameter paramImmediate = command.CreateParameter();
                paramImmediate.ParameterName = "IsImmediate";
                paramImmediate.Value = (operation.IsImmediate ? 1 : 0);

                command.Parameters.Add(paramImmediate);

                IDbDataParameter paramAccount = command.CreateParameter();
                paramAccount.ParameterName = "ExecutorUserAccount";
                // The executor account and config are stored as serialized data. Mapper is given
                // each object's runtime type, not the declared property type.
                paramAccount.Value = Mapper.SerializeObject(operation.ExecutorUserAccount, operation.ExecutorUserAccount.GetType());

                command.Parameters.Add(paramAccount);

                IDbDataParameter paramConfig = command.CreateParameter();
                paramConfig.ParameterName = "ExecutorUserConfig";
                paramConfig.Value = Mapper.SerializeObject(operation.ExecutorUserConfig, operation.ExecutorUserConfig.GetType());

                command.Parameters.Add(paramConfig);

                IDbDataParameter paramExclusive = command.CreateParameter();
                paramExclusive.ParameterName = "IsExclusiveExecutionRequest";
                paramExclusive.Value = (operation.IsExclusiveExecutionRequest ? 1 : 0);

                command.Parameters.Add(paramExclusive);

                IDbDataParameter paramWarnings = command.CreateParameter();
                paramWarnings.ParameterName = "TreatAllWarningsAsError";
                paramWarnings.Value = (operation.TreatAllWarningsAsError ? 1 : 0);

                command.Parameters.Add(paramWarnings);

                // Because of IF EXISTS, exactly one branch runs, so a normal call affects one row.
                // Any other count is logged and raised as InvalidOperationException, which also
                // aborts the surrounding transaction.
                int rows = command.ExecuteNonQuery();
                if (rows != 1)
                {
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("InternalPublishLongOperation error: expected '1' rows updated, but was '{0}'", rows);
                    }
                    throw new InvalidOperationException(
                        String.Format("Publish error: expected '1' rows updated, but was '{0}'",
                                      rows));
                }
            }
        }

        /// <summary>
        /// Upserts the single FW_LongOperationParameters row keyed by LongOperationId. It returns
        /// early without touching the table when StartupParameter is null, so a parameters row
        /// saved by an earlier publish stays as it was.
        /// </summary>
        private static void InternalPublishLongOperationParameters(LongOperation operation, IDbConnection conn)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }
            if (conn == null)
            {
                throw new ArgumentNullException("conn");
            }
            if (conn.State != ConnectionState.Open)
            {
                throw new ArgumentException("'conn.State' NOT 'Open'", "conn");
            }

            // Only the startup parameter decides whether this table is written at all. When it is
            // null, a non-null QueryConfig, PrintConfig or OutputConfig is not saved either.
            BaseEntity startupParameter = operation.StartupParameter;
            if (startupParameter == null)
            {
                return;
            }

            using (IDbCommand command = conn.CreateCommand())
            {
                command.CommandText = @"
IF EXISTS
(
	SELECT
        [LongOperationId]
	FROM
        [FW_LongOperationParameters]
	WHERE
        [LongOperationId] = @Id
)
    UPDATE
        [FW_LongOperationParameters]
    SET
        [OperationParamType] = @OperationParamType
       ,[ParametersData] = @ParametersData
       ,[AssemblyName] = @AssemblyName
       ,[QueryConfig] = @QueryConfig
       ,[PrintConfig] = @PrintConfig
       ,[OutputConfig] = @OutputConfig
    WHERE
        [LongOperationId] = @Id
ELSE
    INSERT
    INTO [FW_LongOperationParameters]
    (
        [LongOperationId]
       ,[OperationParamType]
       ,[ParametersData]
       ,[AssemblyName]
       ,[QueryConfig]
       ,[PrintConfig]
       ,[OutputConfig]
    )
    VALUES
    (
        @Id
       ,@OperationParamType
       ,@ParametersData
       ,@AssemblyName
       ,@QueryConfig
       ,@PrintConfig
       ,@OutputConfig
    )
;";

                IDbDataParameter paramId = command.CreateParameter();
                paramId.ParameterName = "Id";
                paramId.Value = operation.Id.OperationId;

                command.Parameters.Add(paramId);

                // The runtime type is read once and used three ways. Its ToString() (the
                // namespace-qualified name, including any generic arguments) becomes
                // OperationParamType. It is the type passed to the serializer. Its assembly
                // supplies the simple name, without version or culture.
                Type paramType = startupParameter.GetType();

                IDbDataParameter paramTypeName = command.CreateParameter();
                paramTypeName.ParameterName = "OperationParamType";
                paramTypeName.Value = paramType.ToString();

                command.Parameters.Add(paramTypeName);

                IDbDataParameter paramData = command.CreateParameter();
                paramData.ParameterName = "ParametersData";
                paramData.Value = Mapper.SerializeObject(startupParameter, paramType);

                command.Parameters.Add(paramData);

                IDbDataParameter paramAssembly = command.CreateParameter();
                paramAssembly.ParameterName = "AssemblyName";
                paramAssembly.Value = paramType.Assembly.GetName().Name;

                command.Parameters.Add(paramAssembly);

                IDbDataParameter paramQuery = command.CreateParameter();
                paramQuery.ParameterName = "QueryConfig";
                // QueryConfig, PrintConfig and OutputConfig are each optional. A null object
                // becomes DBNull.Value; otherwise the object is serialized with its runtime type.
                QueryConfigInfoRequest queryConfig = operation.QueryConfig;
                if (queryConfig != null)
                {
                    paramQuery.Value = Mapper.SerializeObject(queryConfig, queryConfig.GetType());
                }
                else
                {
                    paramQuery.Value = DBNull.Value;
                }

                command.Parameters.Add(paramQuery);

                IDbDataParameter paramPrint = command.CreateParameter();
                paramPrint.ParameterName = "PrintConfig";
                PrintConfigRequest printConfig = operation.PrintConfig;
                if (printConfig != null)
                {
                    paramPrint.Value = Mapper.SerializeObject(printConfig, printConfig.GetType());
                }
                else
                {
                    paramPrint.Value = DBNull.Value;
                }

                command.Parameters.Add(paramPrint);

                IDbDataParameter paramOutput = command.CreateParameter();
                paramOutput.ParameterName = "OutputConfig";
                OutputConfigRequest outputConfig = operation.OutputConfig;
                if (outputConfig != null)
                {
                    paramOutput.Value = Mapper.SerializeObject(outputConfig, outputConfig.GetType());
                }
                else
                {
                    paramOutput.Value = DBNull.Value;
                }

                command.Parameters.Add(paramOutput);

                // One affected row is expected whether the UPDATE branch or the INSERT branch ran.
                int rows = command.ExecuteNonQuery();
                if (rows != 1)
                {
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("InternalPublishLongOperationParameters error: expected '1' rows updated, but was '{0}'", rows);
                    }
                    throw new InvalidOperationException(
                        String.Format("Publish error: expected '1' rows updated, but was '{0}'",
                                      rows));
                }
            }
        }

        /// <summary>
        /// Issues one upsert per output, keyed on the pair (LongOperationId, OutputId), with a new
        /// command for each item. Rows for outputs that are no longer in the list are not deleted,
        /// so after a republish the table can hold more outputs than the object does.
        /// </summary>
        private static void InternalPublishLongOperationOutputs(LongOperation operation, IDbConnection conn)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }
            if (conn == null)
            {
                throw new ArgumentNullException("conn");
            }
            if (conn.State != ConnectionState.Open)
            {
                throw new ArgumentException("'conn.State' NOT 'Open'", "conn");
            }

            // A null Outputs list is treated as an empty one, so nothing is written. An empty
            // array satisfies IList<LongOperationOutput>.
            IList<LongOperationOutput> outputs = operation.Outputs ?? new LongOperationOutput[0];
            for (int i = 0; i < outputs.Count; i++)
            {
                LongOperationOutput output = outputs[i];
                using (IDbCommand command = conn.CreateCommand())
                {
                    command.CommandText = @"
IF EXISTS
(
	SELECT
        [LongOperationId]
	FROM
        [FW_LongOperationOutputs]
	WHERE
        [LongOperationId] = @Id
    AND [OutputId] = @OutputId
)
    UPDATE
        [FW_LongOperationOutputs]
    SET
        [OutputType] = @OutputType
       ,[OutputPath] = @OutputPath
       ,[IsRelativePath] = @IsRelativePath
    WHERE
        [LongOperationId] = @Id
    AND [OutputId] = @OutputId
ELSE
    INSERT
    INTO [FW_LongOperationOutputs]
    (
        [LongOperationId]
       ,[OutputId]
       ,[OutputType]
       ,[OutputPath]
       ,[IsRelativePath]
    )
    VALUES
    (
        @Id
       ,@OutputId
       ,@OutputType
       ,@OutputPath
       ,@IsRelativePath
    )
;";

                    IDbDataParameter paramId = command.CreateParameter();
                    paramId.ParameterName = "Id";
                    paramId.Value = operation.Id.OperationId;

                    command.Parameters.Add(paramId);

                    IDbDataParameter paramOutputId = command.CreateParameter();
                    paramOutputId.ParameterName = "OutputId";
                    paramOutputId.Value = output.OutputId;

                    command.Parameters.Add(paramOutputId);

                    IDbDataParameter paramType = command.CreateParameter();
                    paramType.ParameterName = "OutputType";
                    paramType.Value = output.OutputType;

                    command.Parameters.Add(paramType);

                    IDbDataParameter paramPath = command.CreateParameter();
                    paramPath.ParameterName = "OutputPath";
                    paramPath.Value = output.OutputPath;

                    command.Parameters.Add(paramPath);

                    IDbDataParameter paramRelative = command.CreateParameter();
                    paramRelative.ParameterName = "IsRelativePath";
                    // Unlike the flags on the main row, IsRelativePath is bound as a bool and the
                    // provider does the conversion.
                    paramRelative.Value = output.IsRelativePath;

                    command.Parameters.Add(paramRelative);

                    // The log line carries the zero-based index i of the failing entry (for
                    // example 1 for the second output). The exception message does not include
                    // that index.
                    int rows = command.ExecuteNonQuery();
                    if (rows != 1)
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("InternalPublishLongOperationOutputs error (item '{0}'): expected '1' rows updated, but was '{1}'", i, rows);
                        }
                        throw new InvalidOperationException(
                            String.Format("Publish error: expected '1' rows updated, but was '{0}'",
                                          rows));
                    }
                }
            }
        }

        /// <summary>
        /// Counts rows that are runnable (1), unreserved (0) and whose ExecutingStatus is set and
        /// below 100. A row with status 50 is counted; rows with status 100 or NULL are not.
        /// QuerySingle needs exactly one result row, which COUNT always returns, giving 0 for an
        /// empty table.
        /// </summary>
        public int CountEnqueuedWorks()
        {
            try
            {
                // The connection is never opened here. Dapper opens a closed connection for the
                // query and closes it afterwards, and the using block then disposes it.
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        Runnable = 1,
                        Reserved = 0,
                        Status = 100
                    };

                    // IMPORTANT: this query 'feed' the index: FW_LongOperations__Runnable
                    var val = conn.QuerySingle<int>(@"
SELECT
    COUNT([Id])
FROM
    [FW_LongOperations]
WHERE
    [IsRunnable] = @Runnable
AND [IsReserved] = @Reserved
AND [ExecutingStatus] IS NOT NULL
AND [ExecutingStatus] < @Status
;", data);

                    return val;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CountEnqueuedWorks: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Picks the oldest request, by earliest RequestDateTime, among runnable and unreserved
        /// rows whose IsImmediate matches the argument, then loads that operation in full. Unlike
        /// CountEnqueuedWorks, this query applies no ExecutingStatus filter. The call does not
        /// reserve the row; IsReserved is changed only by a separate write in FastReserveUpdate.
        /// </summary>
        public LongOperation FindNextTodoOperation(bool immediate)
        {
            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        Runnable = 1,
                        Reserved = 0,
                        Immediate = immediate ? 1 : 0
                    };

                    // IMPORTANT: this query 'feed' the index: FW_LongOperations__Runnable
                    var opId = conn.QueryFirstOrDefault<Guid>(@"
SELECT
    [Id]
FROM
    [FW_LongOperations]
WHERE
    [IsRunnable] = @Runnable
AND [IsReserved] = @Reserved
AND [IsImmediate] = @Immediate
ORDER BY
      [RequestDateTime] ASC
;", data);

                    // QueryFirstOrDefault<Guid> returns default(Guid), which is Guid.Empty, when
                    // no row matches, so an empty queue yields null. Only the first row of the
                    // ordered result is read.
                    if (object.Equals(Guid.Empty, opId))
                    {
                        return null;
                    }

                    // GetOperationById opens a connection of its own and runs up to three more
                    // queries. The outer connection object is disposed only after this call
                    // returns.
                    return GetOperationById(opId);
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("FindNextTodoOperation: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Returns summary rows for every operation with the given BizName, whatever their status.
        /// A null or empty bizName throws ArgumentNullException. When nothing matches, the result
        /// is an empty list.
        /// </summary>
        public IList<LongOperationInfo> GetExecutingOperations(string bizName)
        {
            if (String.IsNullOrEmpty(bizName))
            {
                throw new ArgumentNullException("bizName");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        BizName = bizName
                    };

                    // IMPORTANT: this query 'feed' the index: FW_LongOperations__BizName
                    var operations = conn.Query<LongOperationInfo>(@"
SELECT
    [Id]
   ,[ElaborationType]
   ,[Description]
   ,[StarterUserName]
   ,[BizName]
   ,[RequestDateTime]
   ,[IsReserved]
   ,[ExecutingStatus]
   ,[OperationResult]
   ,[StartedTime]
   ,[EndedTime]
   ,[IsRunnable]
   ,[ScheduledTime]
   ,[IsImmediate]
   ,[IsExclusiveExecutionRequest]
FROM
    [FW_LongOperations]
WHERE
    [BizName] = @BizName
;", data, buffered: true);

                    // ToList copies the rows into a new list owned by the caller.
                    return operations.ToList();
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("GetExecutingOperations: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Rebuilds a LongOperation from up to three tables on one connection: the main row, the
        /// parameters row and all output rows. The result is converted with Mapper.EntityToDTO.
        /// Guid.Empty throws ArgumentOutOfRangeException before any query runs.
        /// </summary>
        public LongOperation GetOperationById(Guid id)
        {
            if (object.Equals(Guid.Empty, id))
            {
                // Guid.Empty is also FindNextTodoOperation's marker for "no row", and that method
                // checks for it before calling here.
                throw new ArgumentOutOfRangeException("id");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        Id = id
                    };

                    // QuerySingleOrDefault returns null when no row matches and throws when more
                    // than one does, so duplicate Ids would show up as an exception rather than an
                    // arbitrary pick.
                    FW_LongOperations fw_operation = conn.QuerySingleOrDefault<FW_LongOperations>(@"
SELECT
    [Id]
   ,[ElaborationType]
   ,[Description]
   ,[StarterUserName]
   ,[BizName]
   ,[RequestDateTime]
   ,[IsReserved]
   ,[ExecutingStatus]
   ,[OperationResult]
   ,[StartedTime]
   ,[EndedTime]
   ,[IsRunnable]
   ,[IsImmediate]
   ,[ExecutorUserAccount]
   ,[ExecutorUserConfig]
   ,[IsExclusiveExecutionRequest]
   ,[TreatAllWarningsAsError]
FROM
    [FW_LongOperations]
WHERE
    [Id] = @Id
;", data);

                    // A missing main row ends the lookup with null, and the two child tables are
                    // not queried.
                    if (fw_operation == null)
                    {
                        return null;
                    }

                    // The same anonymous object supplies @Id to all three queries.
                    FW_LongOperationParameters fw_parameters = conn.QuerySingleOrDefault<FW_LongOperationParameters>(@"
SELECT
    [LongOperationId]
   ,[OperationParamType]
   ,[ParametersData]
   ,[AssemblyName]
   ,[QueryConfig]
   ,[PrintConfig]
   ,[OutputConfig]
   ,[VersionTS]
FROM
    [FW_LongOperationParameters]
WHERE
    [LongOperationId] = @Id;", data);

                    // NOTE: 'fw_parameters' may be 'null' as it's NULLABLE

                    fw_operation.Parameters = fw_parameters ?? new FW_LongOperationParameters { LongOperationId = id };

                    IEnumerable<FW_LongOperationOutputs> outputs = conn.Query<FW_LongOperationOutputs>(@"
SELECT
    [LongOperationId]
   ,[OutputId]
   ,[OutputType]
   ,[OutputPath]
   ,[IsRelativePath]
   ,[VersionTS]
FROM
    [FW_LongOperationOutputs]
WHERE
    [LongOperationId] = @Id
;", data, buffered: true);
                    // Outputs always ends up as an array, which is empty when the operation has no
                    // output rows.
                    fw_operation.Outputs = outputs == null ?
                                           new FW_LongOperationOutputs[0] :
                                           outputs.ToArray();

                    // For the moment childrens are NOT loaded
                    fw_operation.Childs = new FW_LongOperationChild[0];

                    // EntityToDTO always receives Parameters, Outputs and Childs as non-null
                    // values. Parameters is a placeholder holding only the id when no parameters
                    // row exists.
                    return Mapper.EntityToDTO(fw_operation);
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("GetOperationById: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Reads only the ExecutingStatus column. If no row has that Id,
        /// QuerySingleOrDefault&lt;int&gt; returns 0, so a missing operation yields
        /// (ExecutingStatus)0 instead of an exception.
        /// </summary>
        public ExecutingStatus GetOperationStatus(LongOperationId operationId)
        {
            if (operationId == null)
            {
                throw new ArgumentNullException("operationId");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        Id = operationId.OperationId
                    };

                    var status = conn.QuerySingleOrDefault<int>(@"
SELECT
    [ExecutingStatus]
FROM
    [FW_LongOperations]
WHERE
    [Id] = @Id
;", data);

                    // The integer is cast without a range check, so any stored number becomes an
                    // ExecutingStatus value even when no named member matches it.
                    return (ExecutingStatus)status;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("GetOperationStatus: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Overwrites only StartedTime, EndedTime, ExecutingStatus and OperationResult of an
        /// existing row; unlike Publish, it never inserts. If the Id is not in the table, no row
        /// changes and InvalidOperationException is thrown, which the catch below logs.
        /// </summary>
        public void FastStatusUpdate(LongOperation operation)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    // Opened explicitly because a raw IDbCommand, unlike the Dapper calls, runs
                    // only on an open connection.
                    conn.Open();
                    using (IDbCommand command = conn.CreateCommand())
                    {
                        command.CommandText = @"
UPDATE
    [FW_LongOperations]
SET
    [StartedTime] = @StartedTime
   ,[EndedTime] = @EndedTime
   ,[ExecutingStatus] = @ExecutingStatus
   ,[OperationResult] = @OperationResult
WHERE
    [Id] = @Id
;";

                        IDbDataParameter paramId = command.CreateParameter();
                        paramId.ParameterName = "Id";
                        paramId.Value = operation.Id.OperationId;

                        command.Parameters.Add(paramId);

                        IDbDataParameter paramStarted = command.CreateParameter();
                        paramStarted.ParameterName = "StartedTime";
                        if (operation.StartedTime.HasValue)
                        {
                            paramStarted.Value = operation.StartedTime.Value;
                        }
                        else
                        {
                            paramStarted.Value = DBNull.Value;
                        }

                        command.Parameters.Add(paramStarted);

                        IDbDataParameter paramEnded = command.CreateParameter();
                        paramEnded.ParameterName = "EndedTime";
                        if (operation.EndedTime.HasValue)
                        {
                            paramEnded.Value = operation.EndedTime.Value;
                        }
                        else
                        {
                            paramEnded.Value = DBNull.Value;
                        }

                        command.Parameters.Add(paramEnded);

                        IDbDataParameter paramExec = command.CreateParameter();
                        paramExec.ParameterName = "ExecutingStatus";
                        // Uses the same integer encoding as Publish, so a status written here is
                        // compared by the same numeric rule in CountEnqueuedWorks.
                        paramExec.Value = (int)operation.ExecutingStatus;

                        command.Parameters.Add(paramExec);

                        IDbDataParameter paramResult = command.CreateParameter();
                        paramResult.ParameterName = "OperationResult";
                        paramResult.Value = (int)operation.OperationResult;

                        command.Parameters.Add(paramResult);

                        int rows = command.ExecuteNonQuery();
                        if (rows != 1)
                        {
                            throw new InvalidOperationException(
                                String.Format("FastStatusUpdate error: expected '1' rows updated, but was '{0}'",
                                              rows));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("FastStatusUpdate: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Writes only IsReserved (1 or 0) on an existing row and leaves every other column alone.
        /// FindNextTodoOperation and CountEnqueuedWorks both filter on IsReserved = 0, so setting
        /// the flag removes the row from both queries, and clearing it brings the row back.
        /// </summary>
        public void FastReserveUpdate(LongOperation operation)
        {
            if (operation == null)
            {
                throw new ArgumentNullException("operation");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    conn.Open();
                    using (IDbCommand command = conn.CreateCommand())
                    {
                        command.CommandText = @"
UPDATE
    [FW_LongOperations]
SET
    [IsReserved] = @Reserved
WHERE
    [Id] = @Id
;";

                        IDbDataParameter paramId = command.CreateParameter();
                        paramId.ParameterName = "Id";
                        paramId.Value = operation.Id.OperationId;

                        command.Parameters.Add(paramId);

                        IDbDataParameter paramReserve = command.CreateParameter();
                        paramReserve.ParameterName = "Reserved";
                        paramReserve.Value = (operation.IsReserved ? 1 : 0);

                        command.Parameters.Add(paramReserve);

                        // Zero affected rows means no row with that Id exists, and this is raised
                        // as InvalidOperationException.
                        int rows = command.ExecuteNonQuery();
                        if (rows != 1)
                        {
                            throw new InvalidOperationException(
                                String.Format("FastReserveUpdate error: expected '1' rows updated, but was '{0}'",
                                              rows));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("FastReserveUpdate: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Upserts one trace row keyed by (LongOperationId, TraceRowId). Sending the same pair
        /// twice overwrites the date, code, description and error flag instead of adding a second
        /// row. A null UserDescription is stored as SQL NULL, and IsError is bound as a bool.
        /// </summary>
        public void AddTraceData(LongOperationTraceData traceData)
        {
            if (traceData == null)
            {
                throw new ArgumentNullException("traceData");
            }

            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    conn.Open();
                    using (IDbCommand command = conn.CreateCommand())
                    {
                        command.CommandText = @"
IF EXISTS
(
	SELECT
        [LongOperationId]
	FROM
        [FW_LongOperationTrace]
	WHERE
        [LongOperationId] = @LongOperationId
    AND [TraceRowId] = @TraceRowId
)
	UPDATE
        [FW_LongOperationTrace]
	SET
        [CreationDate] = @CreationDate
       ,[TraceCode] = @TraceCode
       ,[UserDescription] = @UserDescription
	   ,[IsError] = @IsError
	WHERE
        [LongOperationId] = @LongOperationId
    AND [TraceRowId] = @TraceRowId
ELSE
	INSERT
    INTO [FW_LongOperationTrace]
    (
        [LongOperationId]
       ,[TraceRowId]
       ,[CreationDate]
       ,[TraceCode]
       ,[UserDescription]
       ,[IsError]
    )
	VALUES
	(
        @LongOperationId
       ,@TraceRowId
       ,@CreationDate
       ,@TraceCode
       ,@UserDescription
       ,@IsError
	)
;";

                        IDbDataParameter paramOpId = command.CreateParameter();
                        paramOpId.ParameterName = "LongOperationId";
                        // LongOperationId is taken from the trace object as given. This method
                        // does not check that a matching operation row exists.
                        paramOpId.Value = traceData.LongOperationId;

                        command.Parameters.Add(paramOpId);

                        IDbDataParameter paramRowId = command.CreateParameter();
                        paramRowId.ParameterName = "TraceRowId";
                        paramRowId.Value = traceData.TraceRowId;

                        command.Parameters.Add(paramRowId);

                        IDbDataParameter paramDate = command.CreateParameter();
                        paramDate.ParameterName = "CreationDate";
                        paramDate.Value = traceData.CreationDate;

                        command.Parameters.Add(paramDate);

                        IDbDataParameter paramCode = command.CreateParameter();
                        paramCode.ParameterName = "TraceCode";
                        paramCode.Value = traceData.TraceCode;

                        command.Parameters.Add(paramCode);

                        IDbDataParameter paramDesc = command.CreateParameter();
                        paramDesc.ParameterName = "UserDescription";
                        paramDesc.Value = (object)traceData.UserDescription ?? DBNull.Value;

                        command.Parameters.Add(paramDesc);

                        IDbDataParameter paramIsError = command.CreateParameter();
                        paramIsError.ParameterName = "IsError";
                        paramIsError.Value = traceData.IsError;

                        command.Parameters.Add(paramIsError);

                        int rows = command.ExecuteNonQuery();
                        if (rows != 1)
                        {
                            throw new InvalidOperationException(
                                String.Format("AddTraceData error: expected '1' rows updated, but was '{0}'",
                                              rows));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("AddTraceData: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }

        /// <summary>
        /// Returns every trace row for the operation id as a list, which is empty when there are
        /// none. There is no ORDER BY, so row order is whatever the database returns; sorting by
        /// CreationDate or TraceRowId is left to the caller. Unlike GetOperationById, Guid.Empty is
        /// not rejected and simply queries for that id.
        /// </summary>
        public IList<LongOperationTraceData> GetTraceData(Guid operationId)
        {
            try
            {
                using (IDbConnection conn = CreateConnection())
                {
                    var data = new
                    {
                        Id = operationId
                    };

                    IEnumerable<LongOperationTraceData> traces = conn.Query<LongOperationTraceData>(@"
SELECT
    [LongOperationId]
   ,[TraceRowId]
   ,[CreationDate]
   ,[TraceCode]
   ,[UserDescription]
   ,[IsError]
   ,[VersionTS]
FROM
    [FW_LongOperationTrace]
WHERE
    [LongOperationId] = @Id
;", data, buffered: true);

                    return traces.ToList();
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("GetTraceData: exception thrown");
                    Logger.Error(ex);
                }
                throw;
            }
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Releases nothing by itself, because connections are created and disposed inside each
        /// method call.
        /// </summary>
        public void Dispose()
        {
            // Implementation of the "Standard Dispose Pattern" (MSDN)
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region IDisposable Pattern

        /// <summary>
        /// Only records that disposal has happened, so repeated Dispose calls return at once. The
        /// disposing argument is not used because this class has no other fields to release; an
        /// override in a subclass can free its own resources.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            // Note disposing has been done.
            _disposed = true;
        }

        #endregion
    }
}
