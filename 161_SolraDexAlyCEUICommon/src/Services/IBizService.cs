using SolraDex.AlyCE.Biz;

namespace SolraDex.AlyCE.UI.Common.Services
{
    /// <summary>
    /// Creates the business objects an entity view model works with (see <see cref="BizService"/>).
    /// </summary>
    public interface IBizService
    {
        TBiz CreateBiz<TBiz>() where TBiz : class, IBiz;

        IBiz CreateBiz(string bizName);

        IBiz CreateBizFromEntityRoot(string entityRootName);

        TBiz CreateBiz<TBiz>(string assemblyName, string fullClassName);
    }
}
