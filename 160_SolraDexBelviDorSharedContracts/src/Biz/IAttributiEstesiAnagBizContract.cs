/*
 * Declares a business call that returns extended-attribute definitions, each with its value
 * ranges, for a type id.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;


namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
    public interface IAttributiEstesiAnagBizContract
    {
        IEnumerable<IAttributiEstesiAnagContract> GetAnagraficaAttributiEstesi(int IdTipo);
    }
}
