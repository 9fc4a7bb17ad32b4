/*
 * Declares typed, cache-capable business access to AnagraficaGeneraleCO records that maps an
 * integer code to another integer and to single records.
 */
using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface IAnagraficaGeneraleCOBiz :
        ITypedBiz<AnagraficaGeneraleCO, AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, AnagraficaGeneraleCOSet>, IBizReaderWithCache
    {
        int GetValidCode(int cg16Codice);
        /// <summary>
        /// Takes a code plus a date, unlike the code-only lookup below it.
        /// </summary>
        AnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor);
        AnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice);
    }
}
