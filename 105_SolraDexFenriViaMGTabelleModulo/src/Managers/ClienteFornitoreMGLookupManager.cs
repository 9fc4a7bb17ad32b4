/*
 * Looks up ClienteFornitoreMG records for the current IdAziendaCorrente with TipoCf fixed at 2. It
 * repeats the BaseCliForLookupManager query step instead of deriving from that class.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;

    //SolraDex.Alyante.ClienteFornitoreMG
    public class ClienteFornitoreMGLookupManager : BaseLookupManager
    {
        public override string EntityName
        {
            get
            {
                return "ClienteFornitoreMG";
            }
        }

        protected override QueryDescriptor GetQueryDescriptor()
        {
            var query = base.GetQueryDescriptor();
            // A null base query is returned as is, with no parameters added.
            if (query == null)
            {
                return null;
            }

            query.Parameters.Add("IdAziendaCorrente", IdAziendaCorrente);
            // Unlike the subclasses of BaseCliForLookupManager, this value is a literal rather
            // than a TipoCf property.
            query.Parameters.Add("TipoCf", 2);

            return query;
        }
    }
}
