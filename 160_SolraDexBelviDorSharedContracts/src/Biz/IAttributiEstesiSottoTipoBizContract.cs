/*
 * Declares a business call that lists the extended-attribute subtypes belonging to one type id.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;


namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
    public interface IAttributiEstesiSottoTipoBizContract
    {
        IEnumerable<IAttributiEstesiSottoTipoContract> GetSottoTipiByTipo(int idTipo);
    }
}
