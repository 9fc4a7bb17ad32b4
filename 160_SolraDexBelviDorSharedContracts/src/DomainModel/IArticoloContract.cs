using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IArticoloContract
    {
        String CodiceArticoloMG { get;}
        /// <summary>
        /// Byte flag, not bool; its values are set by the data it comes from.
        /// </summary>
        Byte FlgVarart { get; }
        String OpzioneMg5e { get; }
        IEnumerable<IFlagArticoloVarianteContract> FlagsArtVar { get; }
    }

    /// <summary>
    /// Contratto modellazione per articolo validation result;
    /// Informazioni di default riferite all'errore. 
    /// </summary>
    public interface IArticoloValidationResultContract
    {
        /// <summary>
        ///  Ottiene il messaggio predefinito in caso di errore.
        /// </summary>
        string DefaultErrorMessage { get; }
    }
}
