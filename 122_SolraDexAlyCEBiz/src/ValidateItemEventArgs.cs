namespace SolraDex.AlyCE.Biz
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for item validation
    /// </summary>
    /// <typeparam name="TEntity">Entity type</typeparam>
    public class ValidateItemEventArgs<TEntity> : EventArgs where TEntity : BaseEntity, IEntity
    {
        /// <summary>
        /// Create a new ValidateEventArgs instance
        /// </summary>
        /// <param name="item">The item fto be validated</param>
        public ValidateItemEventArgs(TEntity item)
        {
            // ValidationResults starts as null. Handlers set it to report what they found.
            Item = item;
        }

        /// <summary>
        /// Gets the item about to be validated
        /// </summary>
        public TEntity Item { get; protected set; }

        /// <summary>
        /// The results of the validation
        /// </summary>
        public IEnumerable<ValidationResult> ValidationResults { get; set; }
    }
}
