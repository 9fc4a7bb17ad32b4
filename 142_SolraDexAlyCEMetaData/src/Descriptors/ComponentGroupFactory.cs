using SolraDex.AlyCE.Common.Components;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Factory object per la creazione dei gruppi di componenti.
    /// </summary>
    public static class ComponentGroupFactory
    {
        #region PUBLIC METHODS
        /// <summary>
        /// Crea un gruppo di componenti.
        /// </summary>
        /// <param name="componentGroupName">Nome del gruppo di componenti.</param>
        /// <returns>Gruppo di componenti creato.</returns>
        public static IComponentGroup Create(string componentGroupName)
        {
            return new ComponentGroup(componentGroupName);
        } 
        #endregion
    }
}
