/*
 * Fans out the four publish callbacks to the registered IBizPublishExtender instances through the
 * base ExecuteMemberInExecutors. Each call passes the shared args with the name of the method it
 * comes from. Because the class itself implements IBizPublishExtender, a caller can treat it as
 * one extender and reach every registered one. The sequence of in-transaction and
 * out-of-transaction calls is decided by the caller.
 */
namespace SolraDex.AlyCE.Biz.Extension
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Extension;

    /// <summary>
    /// Classe che esegue le istanze dei Publster registerd per l'extension
    /// </summary>
    /// <typeparam name="TEntity">Entity context</typeparam>
    internal class BizItemPublishExtendersExecutor<TEntity>: ExtendersExecutorAutoExecute<IBizPublishExtender<TEntity>>, IBizPublishExtender<TEntity>
        where TEntity : BaseEntity
    {
        #region Public Methods

        #region IBizPublishExtender<TEntity> Members

        public void OnItemPublishingOutTxScope(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemPublishingOutTxScope");
        }

        public void OnItemPublishing(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemPublishing");
        }

        public void OnItemPublished(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemPublished");
        }

        public void OnItemPublishedOutTxScope(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemPublishedOutTxScope");
        }

        #endregion

        #endregion
    }
}
