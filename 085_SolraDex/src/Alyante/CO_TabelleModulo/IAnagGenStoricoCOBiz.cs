/*
 * Declares typed business access to AnagGenStoricoCO records, with code lookups that return
 * AnagraficaGeneraleCO records and three operations that each return a boolean.
 */
using SolraDex.AlyCE.Biz;
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface IAnagGenStoricoCOBiz : 
                    ITypedBiz<AnagGenStoricoCO, AnagGenStoricoCO.AnagGenStoricoCOKey, AnagGenStoricoCOSet>, IBizReaderWithCache
    {
        AnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor);
        AnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice);
        /// <summary>
        /// The three variants take a stored record, a bare integer code, or a note with an
        /// AnagraficaGeneraleCO.
        /// </summary>
        bool StoricizzaXML(AnagGenStoricoCO anagSto);
        bool StoricizzzaXML(int cg16Codice);
        bool StoricizzaXMLFromAnagGen(string note, AnagraficaGeneraleCO anagGen);
    }
}
