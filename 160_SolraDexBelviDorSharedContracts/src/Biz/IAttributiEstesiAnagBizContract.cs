using System.Collections.Generic;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;


namespace SolraDex.BelviDor.Shared.Contracts.Biz
{
    public interface IAttributiEstesiAnagBizContract
    {
        /// <summary>
        /// The parameter is the type whose extended attribute definitions are returned.
        /// </summary>
        IEnumerable<IAttributiEstesiAnagContract> GetAnagraficaAttributiEstesi(int IdTipo);
    }
}
