/*
 * Connects a business object's out-of-transaction publish, delete and read hooks to a document
 * management service. Each override first runs the base handler. Publish and delete then go on
 * only when the operation succeeded. The item is cast to IWithPubblicazioneAttuale and checked by
 * EnsureValid before the service is called: a deferred publish after a publish, association
 * removal after a delete, and publication loading after every read. The service is built lazily
 * through BizFactory from the names in DMSAssemblyInfo and reused by later calls on the same
 * instance.
 */
namespace SolraDex.AlyCE.Biz
{
    #region Using Directives

    using System;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts.Services;

    #endregion

    /// <summary>
    /// Classe di base generica per i Biz 
    /// che supportano i documenti associati
    /// </summary>
    /// <typeparam name="TEntity">Entity handled</typeparam>
    /// <typeparam name="TKey">Entity key type</typeparam>
    /// <typeparam name="TEntityList">Entity collection type</typeparam>
    public abstract class BaseBizWithDMS<TEntity, TKey, TEntityList> :
        BaseBiz<TEntity, TKey, TEntityList>
        where TEntity : BaseEntity, IEntity, new()
        where TKey : BaseKey, IEntityKey, new()
        where TEntityList : EntityCollection<TEntity>
    {
        #region Private Fields

        /// <summary>
        /// Holds the service created on the first read of DMSService; null until then.
        /// </summary>
        private IDMSServiceContract _dmsService;

        #endregion

        #region Protected Methods

        /// <summary>
        /// Handles the <see cref="E:ItemPublishedOutTxScope" /> event.
        /// </summary>
        /// <param name="args">The <see cref="T:AfterOutTxScopeBizItemEventArgs" /> instance containing the event data.</param>
        protected override void OnItemPublishedOutTxScope(AfterOutTxScopeBizItemEventArgs<TEntity> args)
        {
            // Base processing runs first and DMS work follows only after it returns, so an
            // exception from the base handler skips the DMS step.
            base.OnItemPublishedOutTxScope(args);

            // A failed publish leaves the DMS untouched.
            if (args.OperationResult == false)
            {
                return;
            }

            HandleDMSPublish(args.Item, false);
        }

        /// <summary>
        /// Handles the <see cref="E:ItemDeletedOutTxScope" /> event.
        /// </summary>
        /// <param name="args">The <see cref="T:AfterOutTxScopeBizItemEventArgs" /> instance containing the event data.</param>
        protected override void OnItemDeletedOutTxScope(AfterOutTxScopeBizItemEventArgs<TEntity> args)
        {
            base.OnItemDeletedOutTxScope(args);

            if (args.OperationResult == false)
            {
                return;
            }

            HandleDMSDelete(args.Item);
        }

        /// <summary>
        /// Handles the <see cref="E:ItemReadedOutTxScope" /> event.
        /// </summary>
        /// <param name="args">The <see cref="T:AfterOutTxScopeBizItemEventArgs" /> instance containing the event data.</param>
        protected override void OnItemReadedOutTxScope(AfterOutTxScopeBizItemEventArgs<TEntity> args)
        {
            base.OnItemReadedOutTxScope(args);
            // Unlike publish and delete, reading does not look at OperationResult: the publication
            // is loaded whenever this hook fires with a non-null item.
            HandleDMSPublish(args.Item, true);
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Throws when the caller's cast yielded null, meaning the entity does not implement
        /// IWithPubblicazioneAttuale. An empty Guid only logs a warning and is still returned, so
        /// the DMS call goes ahead.
        /// </summary>
        private static Guid EnsureValid(IWithPubblicazioneAttuale entity)
        {
            if (entity == null)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Can not handle DMS because entity is not 'IWithPubblicazioneAttuale'");
                }

                throw new InvalidOperationException("Can not handle DMS because entity is not 'IWithPubblicazioneAttuale'");
            }

            var guid = entity.Guid;

            if (Guid.Empty.Equals(guid))
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Can not handle DMS because entity guid is empty");
                }
            }

            return guid;
        }

        private void HandleDMSPublish(BaseEntity entity, bool reading)
        {
            if (entity == null)
            {
                return;
            }

            var dmsEntity = entity as IWithPubblicazioneAttuale;
            EnsureValid(dmsEntity);

            // The reading flag selects the service call: false queues a deferred publish, true
            // loads the current publication into the entity.
            if (reading == false)
            {
                DMSService.PublishDeferred(ref dmsEntity);
            }
            else
            {
                DMSService.LoadPublication(ref dmsEntity);
            }
        }

        private void HandleDMSDelete(BaseEntity entity)
        {
            if (entity == null)
            {
                return;
            }

            var dmsEntity = entity as IWithPubblicazioneAttuale;
            var guid = EnsureValid(dmsEntity);

            // A true result ends here. A false one is only logged: the delete itself stays done
            // and no exception reaches the caller.
            if (DMSService.RemoveAssociation(ref dmsEntity))
            {
                return;
            }

            if (Logger.IsWarnEnabled())
            {
                Logger.Warn("DMS delete failed for entity with guid '{0}' ", guid);
            }

            // No post processing for delayed clean-up
        }
        
        #endregion

        #region Properties

        private IDMSServiceContract DMSService
        {
            get
            {
                if (_dmsService == null)
                {
                    IBizFactory fact = new BizFactory();
                    string assembly = DMSAssemblyInfo.DMSAssemblyName;
                    // The class name is the assembly name, a dot, then DMSClassName, so the two
                    // DMSAssemblyInfo values together must give the full type name inside that
                    // assembly.
                    string className = string.Format("{0}.{1}", assembly, DMSAssemblyInfo.DMSClassName);
                    _dmsService = fact.CreateBiz<IDMSServiceContract>(assembly, className);
                }

                return _dmsService;
            }
        }

        #endregion
    }
}
