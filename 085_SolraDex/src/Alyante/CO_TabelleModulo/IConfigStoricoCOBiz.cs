/*
 * Declares typed business access to ConfigStoricoCO records, with one extra method that returns
 * them as an enumerable sequence.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface IConfigStoricoCOBiz : ITypedBiz<ConfigStoricoCO, ConfigStoricoCO.ConfigStoricoCOKey, ConfigStoricoCOSet>, IBizReaderWithCache
    {
        IEnumerable<ConfigStoricoCO> GetAllConfigs();
    }

}
