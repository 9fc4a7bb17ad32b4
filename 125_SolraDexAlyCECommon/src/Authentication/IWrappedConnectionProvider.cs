/*
 * Disposable holder of a database connection, meant for a using block.
 */
using System;
using System.Data.Common;


namespace SolraDex.AlyCE.Common.Authentication {
    public interface IWrappedConnectionProvider : IDisposable {
        DbConnection Connection { get; }
    }
}
