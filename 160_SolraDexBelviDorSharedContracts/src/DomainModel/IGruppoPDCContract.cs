using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    /// <summary>
    /// Group data together with the proposed ledger accounts for customers and suppliers.
    /// </summary>
    public interface IGruppoPDCContract : IGetSetDescrPropertyValue
    {
        decimal Gruppo { get; }
        IEnumerable<IPropostaContiPDCContract> ProposteConti { get; }
        /// <summary>
        /// Ottiene il numero del livello di accesso al conto analitico cui appartiene il conto PDC.
        /// </summary>
        decimal Numlivelli { get; }
        /// <summary>
        /// Ottiene la Maschera di codifica del conto analtico corrente
        /// </summary>
        string Maskedit { get; }
    }
}
