/*
 * Declares the service contract that callers use through IServiceActivation: parameter
 * dictionaries yield header sets or results, and an int documento selects row dictionaries.
 */
using System.Collections.Generic;
using System.Collections;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.MG_Elaborazioni
{
    /// <summary>
    /// Interfaccia della service.
	/// <para>Questo file viene memorizzanto in [Alyante/SolraDex.Alyante.MG_Elaborazioni/Services/Interfaces/IFlussoGraficoService.cs].</para>
    /// </summary>
    public interface IFlussoGraficoService : IServiceActivation
    {
        FlussoGraficoTestateMGSet GetTestataEntity(IDictionary<string, object> parametersIn);
        FlussoGraficoTestateMGSet GetTestataEntityPrimaDbPoiAssegno(IDictionary<string, object> parametersIn);
        /// <summary>
        /// Takes a FlussoReturn, the same type ExecuteAndGetTableName returns, alongside the
        /// documento number; the overload below takes only the number.
        /// </summary>
        IEnumerable<IDictionary> GetRighe(FlussoReturn flussoRet, int documento);
        IEnumerable<IDictionary> GetRighe(int documento);
        TestateReturn GetTestata(IDictionary<string, object> parametersIn);
        FlussoReturn ExecuteAndGetTableName(IDictionary<string, object> parametersIn);
        bool CleanTempTable();
    }

}
