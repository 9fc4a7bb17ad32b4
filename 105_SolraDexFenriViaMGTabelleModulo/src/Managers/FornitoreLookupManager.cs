/*
 * ClienteFornitoreMG lookup whose query gets TipoCf 1 from this override.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    //SolraDex.Alyante.ClienteFornitoreMG
    public class FornitoreLookupManager : BaseCliForLookupManager
    {
        protected override int TipoCf
        {
            get { return 1; }
        }
    }
}
