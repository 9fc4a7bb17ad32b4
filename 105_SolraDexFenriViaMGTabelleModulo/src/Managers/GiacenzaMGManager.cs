/*
 * Runs the RicalcoloGiacenza operation through IGiacenzaMGBiz and returns its GiacenzaMG rows as
 * GiacenzaMGDTO items in a SearchResult.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.GiacenzaMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;
    using System.Linq;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.Results;

    //SolraDex.Alyante.GiacenzaMG
    public class GiacenzaMGManager : BaseManager<GiacenzaMGDTO>
    {
        internal const string ManagerRootEntityName = "GiacenzaMG";

        internal SearchResult RicalcoloGiacenza(RicalcoloGiacenzaParams @params)
        {
            // Checked before the try, so a null argument is thrown without being logged.
            if (@params == null)
            {
                throw new System.ArgumentNullException("params");
            }

            try
            {
                // A new BizFactory is built on every call, and the biz is created from it.
                IBizFactory bizFactory = new BizFactory();
                IGiacenzaMGBiz bizRicalcoloGiacenza = bizFactory.CreateBiz<IGiacenzaMGBiz>();
                
                GiacenzaMGSet objListGiacenze = bizRicalcoloGiacenza.RicalcoloGiacenza(@params);
                // An empty set gives a SearchResult built with no arguments instead of an empty
                // list.
                if (objListGiacenze.Count == 0)
                {
                    return new SearchResult();
                }


                // Each entity is mapped with the base MapDTO and the list is wrapped in a
                // SearchResultDTO, so two rows give a Data list of two DTOs.
                var dtoList = objListGiacenze.Select(giacenza => this.MapDTO(giacenza)).ToList();

                IDTO dtoSearchResult =
                    new SolraDex.AlyCE.Services.Common.DTO.SearchResultDTO<GiacenzaMGDTO>
                    {
                        Data = dtoList
                    };

                return new SearchResult(dtoSearchResult);
            }
            catch (System.Exception ex)
            {
                // Logs the message and then the full exception, and rethrows with throw; so the
                // original stack trace is kept.
                if (BaseManagerWithSession.Logger.IsErrorEnabled())
                {
                    BaseManagerWithSession.Logger.Error("GiacenzaMGManager.RicalcoloGiacenza => error thrown: '{0}'", ex.Message);
                    BaseManagerWithSession.Logger.Error(ex);
                }

                throw;
            }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}
