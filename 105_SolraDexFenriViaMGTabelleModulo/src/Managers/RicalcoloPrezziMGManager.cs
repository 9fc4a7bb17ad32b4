/*
 * Runs the RicalcoloPrezzi operation through IRicalcoloPrezziMGBiz and returns the single
 * RicalcoloPrezziMG result as a RicalcoloPrezziMGDTO in a GetByIdResult.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.RicalcoloPrezziMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.Results;

    //SolraDex.Alyante.RicalcoloPrezziMG
    public class RicalcoloPrezziMGManager : BaseManager<RicalcoloPrezziMGDTO>
    {
        internal const string ManagerRootEntityName = "RicalcoloPrezziMG";

        // Ricalcolo Prezzi
        internal GetByIdResult RicalcoloPrezzi(RicalcoloPrezziParams @params)
        {
            // Checked before the try, so a null argument is thrown without being logged.
            if (@params == null)
            {
                throw new System.ArgumentNullException("params");
            }

            try
            {
                // A new factory and biz are created on every call.
                IBizFactory bizFactory = new BizFactory();
                IRicalcoloPrezziMGBiz bizRicalcoloPrezzi = bizFactory.CreateBiz<IRicalcoloPrezziMGBiz>();

                RicalcoloPrezziMG priceLists = bizRicalcoloPrezzi.RicalcoloPrezzi(@params);
                // A null result from the biz gives a GetByIdResult built with no arguments.
                if (priceLists == null)
                {
                    return new GetByIdResult();
                }

                // The base MapDTO turns the entity into the DTO that the result carries.
                var dto = this.MapDTO(priceLists);
                // The DTO is written to the log only at debug level.
                if (BaseManagerWithSession.Logger.IsDebugEnabled())
                {
                    BaseManagerWithSession.Logger.Debug("RicalcoloPrezzi.RicalcoloPrezzi => DTO: '{0}'", dto);
                }

                return new GetByIdResult(dto);
            }
            catch (System.Exception ex)
            {
                // Logs the message and then the whole exception, and rethrows with throw; so
                // callers get the original exception and stack trace.
                if (BaseManagerWithSession.Logger.IsErrorEnabled())
                {
                    BaseManagerWithSession.Logger.Error("RicalcoloPrezziMGManager.RicalcoloPrezzi => error thrown: '{0}'", ex.Message);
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
