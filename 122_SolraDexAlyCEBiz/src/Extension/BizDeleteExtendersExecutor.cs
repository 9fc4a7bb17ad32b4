/*
 * Fans out the four delete callbacks to the registered IBizDeleteExtender instances through the
 * base ExecuteMemberInExecutors. Each call passes the shared args together with the name of the
 * method it comes from. Because the class itself implements IBizDeleteExtender, a caller can
 * invoke it as one extender and reach every registered one. The order of the four calls is left to
 * the caller.
 */
namespace SolraDex.AlyCE.Biz.Extension
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Extension;

    /// <summary>
    /// Classe che esegue le istanze dei Validator registerd per l'extension
    /// </summary>
    /// <typeparam name="TEntity">Entity context</typeparam>
    public class BizDeleteExtendersExecutor<TEntity>: ExtendersExecutorAutoExecute<IBizDeleteExtender<TEntity>>, IBizDeleteExtender<TEntity>
        where TEntity : BaseEntity
    {
        #region Public Methods

        #region IBizDeleteExtender<TEntity> Members

        public void OnItemDeletingOutTxScope(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemDeletingOutTxScope");
        }

        public void OnItemDeleting(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemDeleting");
        }

        public void OnItemDeleted(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemDeleted");
        }

        public void OnItemDeletedOutTxScope(BizExtenderArgs<TEntity> item)
        {
            ExecuteMemberInExecutors(item, "OnItemDeletedOutTxScope");
        }

        #endregion

        #endregion
    }
}
