/*
 * Declares typed, cache-capable read access to VAnagraficaGeneraleCO records keyed by
 * VAnagraficaGeneraleCOKey, plus two lookups that each take an integer code.
 */
using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface IAnagGenStoReadOnlyCOBiz :
        ITypedBiz<VAnagraficaGeneraleCO, VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey, VAnagraficaGeneraleCOSet>, IBizReaderWithCache
    {
        /// <summary>
        /// Takes a code and a date, whereas FindCurrentAnagVersionByCode takes only the code.
        /// </summary>
        VAnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor);
        VAnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice);
    }
}
