namespace SolraDex.AlyCE.DomainModel.Extension
{
    using System;
    using SolraDex.AlyCE.Extension;

    /// <summary>
    /// Entry-point di estensione per il <see cref="T:SolraDex.AlyCE.DomainModel.BaseEntity"/>.
    /// </summary>
    public interface IExtensionEngine
    {
        /// <summary>
        /// Crea il tipo dell'estensione.
        /// </summary>
        /// <typeparam name="TExtenderType">Il tipo dell'estensione.</typeparam>
        /// <typeparam name="TExtensionInterface">L'interfaccia dell'estensione utilizzata per l'entità.</typeparam>
        /// <typeparam name="TEntity">Il tipo dell'entità.</typeparam>
        /// <param name="extendedType">Il <see cref="T:System.Type"/> esteso dall'estensione.</param>
        /// <returns>L'estensione.</returns>
        TExtenderType CreateExtender<TExtenderType, TExtensionInterface, TEntity>(Type extendedType)
                where TExtenderType : class, IExtenderExecutor, TExtensionInterface, new()
                where TEntity : BaseEntity
                where TExtensionInterface : IEntityBasedExtender<TEntity>;
    }
}
