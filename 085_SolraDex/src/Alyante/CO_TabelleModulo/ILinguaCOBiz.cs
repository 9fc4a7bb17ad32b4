/*
 * Declares typed business access to LinguaCO records and resolves one from a passed language-name
 * string or with no arguments.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface ILinguaCOBiz : ITypedBiz<LinguaCO, LinguaCO.LinguaCOKey, LinguaCOSet>, IBizReaderWithCache
    {
        LinguaCO GetLinguaByCultureInfo(string isoLanguageName);
        LinguaCO GetLinguaByCurrentCultureInfo();
    }
}
