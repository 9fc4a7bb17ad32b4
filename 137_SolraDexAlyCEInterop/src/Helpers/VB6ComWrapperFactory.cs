/*
 * Creates and tears down IVB6ComWrapper instances for the current server session. Create takes the
 * server, database and credentials from the session's real connection string, and requires both a
 * password and an application name. It looks up the application user's password in FW07_APPUSER,
 * creates the COM instance and initializes it with these values and the company code. Any nonzero
 * Initialize code throws. Release calls Terminate, only logs a failing code, then disposes the
 * instance. Both paths log their timings at debug level.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;
using System.Transactions;
using System.Data;
using SolraDex.AlyCE.Common.Authentication.AuthenticationAction;

namespace SolraDex.AlyCE.Interop.Helpers;

public static class VB6ComWrapperFactory
{
    public static IVB6ComWrapper Create()
    {
        var serverSession = ServerSession.Current;
        // The explicit cast throws InvalidCastException when the session's connection provider
        // does not implement IWithConnectionString.
        var connectionStringBuilder = new SqlConnectionStringBuilder(((IWithConnectionString)serverSession.ConnectionProvider).RealConnectionString);
        // Without a password the COM session cannot log in, so an empty password stops here,
        // before any COM object is created.
        if (String.IsNullOrEmpty(connectionStringBuilder.Password))
        {
            if (Logger.IsErrorEnabled())
            {
                Logger.Error("ConnectionProvider.Connection.ConnectionString.Password null");
            }
            throw new ArgumentException("ConnectionString");
        }

        var userAccount = serverSession.UserAccount;
        var userConfiguration = serverSession.UserConfiguration;

        // The application name is required, and it is passed to Initialize as its own argument.
        var applicationName = connectionStringBuilder.ApplicationName;
        if (String.IsNullOrEmpty(applicationName))
        {
            if (Logger.IsErrorEnabled())
            {
                Logger.Error("ConnectionString.ApplicationName null");
            }
            throw new InvalidOperationException("ConnectionString.ApplicationName null");
        }

        if (Logger.IsInfoEnabled())
        {
            Logger.Info("ConnectionString.ApplicationName for COM session: value '{0}'", applicationName);
        }

        var username = userAccount.UserName;
        // Queries the database through the session's connection provider before any COM work
        // starts. An unknown user throws at this point.
        var applicationPassword = GetApplicationPassword(serverSession.ConnectionProvider, username);
        // Convert.ToInt64 turns a null company code into 0 and throws FormatException on
        // non-numeric text.
        var companyCode = Convert.ToInt64(userConfiguration.CompanyCode);
        
        var sc = Stopwatch.StartNew();
        // The stopwatch times only the creation of the COM instance. It is restarted later so that
        // Initialize is timed separately.
        var comWrapper = COMWrapper.CreateInstance<IVB6ComWrapper>();
        sc.Stop();
        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("IVB6ComWrapper instance created: '{0}'", sc.Elapsed);
        }

        if (comWrapper is null)
        {
            throw new InvalidOperationException("COMWrapper.CreateInstance failed: IVB6ComWrapper instance null");
        }

        sc.Restart();
        // The arguments are positional and must follow the order of IVB6ComWrapper.Initialize:
        // server, database, user id, password, application name, application user, application
        // password, then company code.
        var initCode = comWrapper.Initialize(connectionStringBuilder.DataSource, connectionStringBuilder.InitialCatalog, connectionStringBuilder.UserID, connectionStringBuilder.Password, applicationName, username, applicationPassword, companyCode);
        sc.Stop();
        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("IVB6ComWrapper instance initialized: '{0}'", sc.Elapsed);
        }

        if (initCode != 0)
        {
            throw new InvalidOperationException($"IVB6ComWrapper.Initialize failed: ErrorCode='{initCode}'");
        }
        return comWrapper;
    }

    /// <summary>
    /// Reads the stored password of the given application user. Only the first row is read.
    /// </summary>
    private static string? GetApplicationPassword(IConnectionProvider connectionProvider, string applicationUsername)
    {
        if (connectionProvider is null)
            throw new ArgumentNullException(nameof(connectionProvider));
        if (String.IsNullOrEmpty(applicationUsername))
            throw new ArgumentNullException(nameof(applicationUsername));

        // The wrapped provider is disposed when this block ends. The command is created on its
        // connection.
        using (var wrappedConnectionProvider = connectionProvider.Wrap())
        {
            var cmd = wrappedConnectionProvider.Connection.CreateCommand();
            cmd.CommandText = @"
SELECT DISTINCT 
    [FW07_PWD]
   ,[FW07_USERNAME] 
FROM [FW07_APPUSER] 
WHERE [FW07_USERNAME] = @Username;
";
            var pUsername = cmd.CreateParameter();
            pUsername.ParameterName = "@Username";
            pUsername.Value = applicationUsername;
            cmd.Parameters.Add(pUsername);

            using (var reader = cmd.ExecuteReader())
            {
                // No matching row throws ApplicationException.
                if (!reader.Read())
                {
                    var message = $"Authentication failed: expected user '{applicationUsername}' not found";
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(message);
                    }
                    throw new ApplicationException(message);
                }
                var username = reader.GetString(1);
                // The ordinal check rejects a row that the database's collation matched but whose
                // name differs, for example by case, such as "Admin" against "admin".
                if (!String.Equals(applicationUsername, username, StringComparison.Ordinal))
                {
                    var message = $"Authentication failed: expected user '{applicationUsername}' not valid";
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error("Expected user '{0}' not found in [FW07_APPUSER], found user '{1}' instead", applicationUsername, username);
                    }
                    throw new ApplicationException(message);
                }
                return reader.GetString(0);
            }
        }
    }

    /// <summary>
    /// A null wrapper is ignored.
    /// </summary>
    public static void Release(IVB6ComWrapper? wrapper)
    {
        if (wrapper is null) return;

        var sc = Stopwatch.StartNew();
        var terminateCode = wrapper.Terminate();
        sc.Stop();
        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("IVB6ComWrapper instance terminated: '{0}'", sc.Elapsed);
        }
        // A failed Terminate is only logged, so that Dispose still runs and the instance is
        // released.
        if (terminateCode != 0)
        {
            if (Logger.IsErrorEnabled())
            {
                Logger.Error("IVB6ComWrapper.Terminate failed: ErrorCode='{0}'", terminateCode);
            }
        }

        sc.Restart();
        wrapper.Dispose();
        sc.Stop();
        if (Logger.IsDebugEnabled())
        {
            Logger.Debug("IVB6ComWrapper instance disposed: '{0}'", sc.Elapsed);
        }
    }

    private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
}
