namespace SolraDex.AlyCE.Biz
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;

    public abstract partial class BaseBiz<TEntity, TKey, TEntityList>
    {
        bool IBiz.PublishAndReload(ref BaseEntity item)
        {
            var entity = (TEntity)item;
            var result = PublishAndReload(ref entity);
            item = entity;
            return result;
        }

        /// <summary>
        /// The entity's own rules (its validation attributes and ValidateImplementation), then the
        /// biz validate handlers and extenders. Every failure goes to the session's messages.
        /// </summary>
        public virtual bool ValidateEntity(BaseEntity item)
        {
            var validationResults = new List<ValidationResult>();
            var isValid = item.Validate(validationResults);
            ValidationHelper.AddValidationErrorsToCurrentSession(validationResults);
            return ExecuteValidateExtensions((TEntity)item) && isValid;
        }
    }
}
