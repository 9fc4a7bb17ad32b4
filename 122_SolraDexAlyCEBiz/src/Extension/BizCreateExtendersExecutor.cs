/*
 * Dispatches the create-phase callbacks, OnItemCreating and OnItemCreated, to the extenders
 * registered with the base executor, handing over the args and the callback's own member name.
 * Because it implements IBizCreateExtender, a caller can use it like a single extender.
 */
namespace SolraDex.AlyCE.Biz.Extension
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Extension;

    /// <summary>
    /// Classe che esegue le istanze dei Validator registerd per l'extension
    /// </summary>
    /// <typeparam name="TEntity">Entity context</typeparam>
    internal class BizCreateExtendersExecutor<TEntity>: ExtendersExecutorAutoExecute<IBizCreateExtender<TEntity>>, IBizCreateExtender<TEntity>
        where TEntity : BaseEntity
    {
        #region Public Methods

        #region IBizCreateExtender<TEntity> Members

        public void OnItemCreating(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemCreating");
        }

        public void OnItemCreated(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemCreated");
        }

        #endregion

        #endregion
    }
}
