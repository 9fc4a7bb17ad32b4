/*
 * Business contract for ContropartitaMG records; each Cambia...OnConfig method changes one input
 * held in a DeterminaContropartitaConfig, the object DeterminaContropartita takes.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    public interface IContropartitaMGBiz : ITypedBiz<ContropartitaMG, ContropartitaMG.ContropartitaMGKey, ContropartitaMGSet>
    {
        /// <summary>
        /// The config object is the only input, and the result comes back as a string.
        /// </summary>
        string DeterminaContropartita(DeterminaContropartitaConfig config);

        void CambiaCodiceFaseOnConfig(DeterminaContropartitaConfig config, decimal codiceFase);

        void CambiaAnagraficaDocumentoDittaOnConfig(DeterminaContropartitaConfig config, string codiceDocumento, int indPers);

        void CambiaCliForOnConfig(DeterminaContropartitaConfig config, decimal clifor, decimal tipoCF);

        void CambiaArticoloOnConfig(DeterminaContropartitaConfig config, string codiceArticolo);
    }
}
