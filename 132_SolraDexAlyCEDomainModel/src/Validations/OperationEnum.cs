namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Enumera la lista delle operazioni possibili da utilizzare in sede di validazione.
    /// </summary>
    public enum OperationEnum
    {
        /// <summary>
        /// Minore <see cref="T:SolraDex.AlyCE.DomainModel.Validations.OperationEnum.Lower" />.
        /// </summary>
        Lower = 0,

        /// <summary>
        /// Minore o uguale <see cref="T:SolraDex.AlyCE.DomainModel.Validations.OperationEnum.LowerOrEqual" />.
        /// </summary>
        LowerOrEqual = 1,

        /// <summary>
        /// Maggiore <see cref="T:SolraDex.AlyCE.DomainModel.Validations.OperationEnum.Greater" />.
        /// </summary>
        Greater = 2,

        /// <summary>
        /// Maggiore o uguale <see cref="T:SolraDex.AlyCE.DomainModel.Validations.OperationEnum.GreaterOrEqual" />.
        /// </summary>
        GreaterOrEqual = 3
    }
}
