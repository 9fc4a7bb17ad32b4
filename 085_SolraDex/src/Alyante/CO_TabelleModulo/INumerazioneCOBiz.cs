/*
 * Declares typed business access to NumerazioneCO records plus one method that takes a parameter
 * object and returns a decimal.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public interface INumerazioneCOBiz : ITypedBiz<NumerazioneCO, NumerazioneCO.NumerazioneCOKey, NumerazioneCOSet>, IBizReaderWithCache
    {
        decimal SaveAndGetNextAvailableNumber(SaveAndGetNextAvailableNumberParams @params);
    }

}
