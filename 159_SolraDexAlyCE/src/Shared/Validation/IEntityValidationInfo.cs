namespace SolraDex.AlyCE.Shared.Validation
{
    /// <summary>
    /// Identifies which property of which entity a validation applies to.
    /// </summary>
    public interface IEntityValidationInfo
    {
        /// <summary>
        /// Entity code
        /// </summary>
        string EntityCode { get; }

        /// <summary>
        /// Property code to validate
        /// </summary>
        string PropertyCode { get; }

    }
}
