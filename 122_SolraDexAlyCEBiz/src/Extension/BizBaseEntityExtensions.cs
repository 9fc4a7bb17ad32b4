using System.Collections.Generic;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Extension;
using System.ComponentModel.DataAnnotations;



namespace SolraDex.AlyCE.Biz.Extension
{
    /// <summary>
    /// Implement this interface for attaching create-process extensibility in the biz tier
    /// </summary>
    public interface IBizCreateExtender<T> : IEntityBasedExtender<T>, IPluginExtension
        where T : BaseEntity
    {
        /// <summary>
        /// Called before the item is created, so an extender can still change or fill in the entity
        /// carried by the arguments.
        /// </summary>
        void OnItemCreating(BizExtenderArgs<T> item);
        /// <summary>
        /// Called after the item has been created; changes made to the entity here come after the
        /// create step.
        /// </summary>
        void OnItemCreated(BizExtenderArgs<T> item);
    }

    /// <summary>
    /// Implement this interface for attaching delete-process extensibility in the biz tier
    /// </summary>     
    public interface IBizDeleteExtender<T> : IEntityBasedExtender<T>, IPluginExtension
        where T : BaseEntity
    {
        /// <summary>
        /// The OutTxScope hooks run outside the transaction scope, so their work is not rolled back
        /// with the delete; this one runs before the transactional delete starts.
        /// </summary>
        void OnItemDeletingOutTxScope(BizExtenderArgs<T> item);
        void OnItemDeleting(BizExtenderArgs<T> item);
        /// <summary>
        /// Runs inside the transaction scope after the delete, so a failure here can still affect
        /// the transactional work.
        /// </summary>
        void OnItemDeleted(BizExtenderArgs<T> item);
        void OnItemDeletedOutTxScope(BizExtenderArgs<T> item);
    }

    /// <summary>
    /// Implement this interface for attaching publish-process extensibility in the biz tier
    /// </summary>     
    public interface IBizPublishExtender<T> : IEntityBasedExtender<T>, IPluginExtension
        where T : BaseEntity
    {
        /// <summary>
        /// Runs outside the transaction scope before publishing; work done here is not undone if
        /// the publish transaction rolls back.
        /// </summary>
        void OnItemPublishingOutTxScope(BizExtenderArgs<T> item);
        void OnItemPublishing(BizExtenderArgs<T> item);
        void OnItemPublished(BizExtenderArgs<T> item);
        /// <summary>
        /// Runs outside the transaction scope after publishing, after the transactional hooks.
        /// </summary>
        void OnItemPublishedOutTxScope(BizExtenderArgs<T> item);
    }

    /// <summary>
    /// Implement this interface for attaching entity validation at the Biz Layer
    /// </summary>
    public interface IBizValidateExtender<TEntity> : IEntityBasedExtender<TEntity>, IPluginExtension
         where TEntity : BaseEntity
    {
        /// <summary>
        /// Returns the validation results for the entity; an empty sequence means this extender
        /// found nothing to report.
        /// </summary>
        IEnumerable<ValidationResult> Validate(BizExtenderArgs<TEntity> validationContext);
    }
}
