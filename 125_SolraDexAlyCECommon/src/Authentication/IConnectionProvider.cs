/*
 * Disposable source of database connections; callers should take one through Wrap and dispose the
 * wrapper, not use Connection directly.
 */
using System;
using System.Data.Common;


namespace SolraDex.AlyCE.Common.Authentication {
    public interface IConnectionProvider : IDisposable {
        [Obsolete("Non utilizzare questo oggetto per aprire e chiudere la connessione. Utilizzare il metodo Wrap() e gestire il IWrappedConnectionProvider in uno using.")]
        DbConnection Connection { get; }

        IWrappedConnectionProvider Wrap();
    }
}
