namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Describe l'interfaccia di base delle collezioni di tipo AlyCE.
    /// </summary>
    public interface IAttachAwareCollection
    {
        /// <summary>
        /// Inizio dell'operazione di binding.
        /// </summary>
        void BeginAttach();

        /// <summary>
        /// Indica se la collection è in attacch.
        /// </summary>
        bool IsAttaching { get; }

        /// <summary>
        /// Fine dell'operazione di binding.
        /// </summary>
        void EndAttach();
    }
}
