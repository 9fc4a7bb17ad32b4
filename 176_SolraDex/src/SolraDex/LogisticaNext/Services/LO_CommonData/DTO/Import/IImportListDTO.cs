using System.Collections.Generic;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
    /// <summary>
    /// Interfaccia per le operazioni di import di una lista di oggetti IImportDTO
    /// </summary>
    public interface IImportListDTO
    {
        /// <summary>
        /// Non-generic view of the list, so callers can handle lists of any record type without
        /// knowing T.
        /// </summary>
        System.Collections.IList ImportList { get; }
    }
    /// <summary>
    /// Interfaccia per le operazioni di import di una lista di oggetti IImportDTO
    /// </summary>
    public interface IImportListDTO<T> : IImportListDTO where T : IImportDTO
    {
        /// <summary>
        /// Lista di oggetti IImportDTO da importare in WMS
        /// </summary>
        List<T> ImportList { get; }
    }
}
