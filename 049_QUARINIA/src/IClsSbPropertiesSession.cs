using System.Runtime.InteropServices;

namespace QUARINIA
{
    /// <summary>
    /// Interfaccia per la gestione delle properties della sessione del servizio.
    /// </summary>
    [ComVisible(true)]
    [Guid("aefbf353-2b8e-424e-9ccb-1336a0cdd623"), InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IClsSbPropertiesSession
    {
        /// <summary>
        /// Proprietà stringa di connessione.
        /// </summary>
        string ConnectionString { get; }

        /// <summary>
        /// Separate connection strings are exposed for .NET and DAL consumers alongside the base
        /// one.
        /// </summary>
        string ConnectionStringNET { get; }

        string ConnectionStringDAL { get; }

        /// <summary>
        /// Read-only from COM; the session implementation supplies these values.
        /// </summary>
        bool IsRealTime { get; }
    }
}
