/*
 * Declares typed business access to CodIvaCO records plus one boolean check on a given CodIvaCO.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface ICodIvaCOBiz : ITypedBiz<CodIvaCO, CodIvaCO.CodIvaCOKey, CodIvaCOSet>, IBizReaderWithCache
    {
        bool VerificaSeCodiceIVAHaMovimentatoProgressivi(CodIvaCO codIva);
    }

}
