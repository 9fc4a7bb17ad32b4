/*
 * Holds the argument objects passed to manager extenders. Each class keeps a target, either an
 * entity or a key, together with the biz that owns the operation. Both values are set once in the
 * constructor and are never checked for null. Because the classes derive from CancelEventArgs,
 * they also carry the Cancel flag that a handler can set.
 */
using System.ComponentModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    #region class ManagerExtenderArgs
    /// <summary>
    /// Passed to the create and update hooks. The same instance is given to every extender, so a
    /// Cancel set by one extender is visible to the extenders after it.
    /// </summary>
    public class ManagerExtenderArgs<TEntity, TBiz> : CancelEventArgs
        where TEntity : IEntity
        where TBiz : IBiz {
        #region fields
        private readonly TEntity _targetEntity;
        private readonly TBiz _targetBiz;
        #endregion

        #region  constructor
        public ManagerExtenderArgs(TEntity targetEntity, TBiz targetBiz) {
            _targetEntity = targetEntity;
            _targetBiz = targetBiz;
        }
        #endregion

        #region properties
        public TEntity Entity { get { return _targetEntity; } }
        public TBiz Biz { get { return _targetBiz; } }

        #endregion
    }
    #endregion

    #region class DeleteExtenderArgs
    /// <summary>
    /// Passed to the delete hooks. It carries the key alone, without an entity, because only the
    /// key is needed to name the item being deleted.
    /// </summary>
    public class DeleteExtenderArgs<TKey, TBiz> : CancelEventArgs
        where TKey : BaseKey
        where TBiz : IBiz {
        #region fields
        private readonly TKey _targetKey;
        private readonly TBiz _targetBiz;
        #endregion

        #region  constructor
        public DeleteExtenderArgs(TKey targetKey, TBiz targetBiz) {
            _targetKey = targetKey;
            _targetBiz = targetBiz;
        }
        #endregion

        #region properties
        public TKey Key { get { return _targetKey; } }
        public TBiz Biz { get { return _targetBiz; } }
        #endregion
    }
    #endregion
}
