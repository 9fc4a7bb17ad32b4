/*
 * Declares a public class with no fields, constructors or methods, holding no state.
 */
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class ConfezioneArticoloMG_Validations
    {
    }
}
