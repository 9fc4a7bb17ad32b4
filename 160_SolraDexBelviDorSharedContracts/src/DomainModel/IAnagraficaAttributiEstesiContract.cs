/*
 * Describes an extended attribute definition and the admissible values attached to it; each range
 * entry points back to its definition through IdAnagraficaAttributo.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IAttributiEstesiAnagContract
    {
        int Id { get; set; }
        string Codice { get; set; }
        string Descrizione { get; set; }
        short TipoDato { get; set; }
        Byte? Lunghezza { get; set; }
        short IndicatoreCodifica { get; set; }
        Byte IndicatoreObbligatorio { get; set; }
        Byte IndicatoreDisabilitato { get; set; }
        string CampoTabella { get; set; }
        /// <summary>
        /// Read-only collection: callers cannot replace it through this contract, only read its
        /// entries.
        /// </summary>
        IEnumerable<IAttributiEstesiRangeContract> RangeValori { get; }

    }

    public interface IAttributiEstesiRangeContract
    {
        int Id { get; set; }
        int IdAnagraficaAttributo { get; set; }
        string Descrizione { get; set; }
        string ValoreString { get; set; }
        /// <summary>
        /// Numeric and date values are nullable, so an entry can leave its unused typed fields
        /// empty.
        /// </summary>
        decimal? ValoreNum { get; set; }
        string ValoreNota { get; set; }
        DateTime? ValoreData { get; set; }
    }
}
