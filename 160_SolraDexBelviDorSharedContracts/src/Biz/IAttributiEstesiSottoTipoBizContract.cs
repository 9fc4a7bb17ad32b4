using System.Collections.Generic;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;


namespace SolraDex.BelviDor.Shared.Contracts.Biz
{
    public interface IAttributiEstesiSottoTipoBizContract
    {
        IEnumerable<IAttributiEstesiSottoTipoContract> GetSottoTipiByTipo(int idTipo);
    }
}
