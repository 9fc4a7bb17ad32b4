/*
 * Creates the provider's single connection through the System.Data.SqlClient factory. The caller's
 * string is parsed into a builder and adjusted by ApplyDefaults, and the result is set on the
 * connection and as RealConnectionString.
 */
using System;
using System.Data.Common;

namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// Implementazione default di IConnectionProvider.
	/// </summary>
	public class ConnectionProvider : AbstractConnectionProvider
	{
		#region METODI

		/// <summary>
		/// Method: Creazione della connessione dalla stringa di connessione.
		/// </summary>
		/// <param name="connectionString">Stringa di connessione.</param>
		public override void CreateConnection(string connectionString)
		{
			// A provider holds only one connection, so a second call throws before anything is
			// built.
			if (Connection != null)
				throw new ArgumentException("expected method call only when connection is null");
			if (string.IsNullOrEmpty(connectionString))
				throw new ArgumentNullException("connectionString");

			DbProviderFactory factory = DbProviderFactories.GetFactory("System.Data.SqlClient");
			if (factory == null)
				throw new Exception("DbProviderFactory built a null DbProviderFactory");

			DbConnectionStringBuilder connectionStringBuilder = factory.CreateConnectionStringBuilder();
			if (connectionStringBuilder == null)
				throw new Exception("DbProviderFactory built a null DbConnectionStringBuilder");
			connectionStringBuilder.ConnectionString = connectionString;
			// This runs after the caller's string is parsed, so the final string carries whatever
			// ApplyDefaults sets.
			ApplyDefaults(connectionStringBuilder);

			DbConnection connection = factory.CreateConnection();
			if (connection == null)
				throw new Exception("DbProviderFactory built a null DbConnection");
			connection.ConnectionString = connectionStringBuilder.ConnectionString;
			((IWithConnectionString)this).RealConnectionString = connectionStringBuilder.ConnectionString;

			// Connection is assigned last, so any earlier throw leaves it null and the call can be
			// repeated.
			Connection = connection;
		}

		#endregion METODI
	}
}
