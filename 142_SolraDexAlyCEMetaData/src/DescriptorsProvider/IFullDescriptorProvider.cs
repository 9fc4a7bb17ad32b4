/*
 * Extends the descriptor provider with writes for queries, named queries and component settings.
 * Listing IServiceDescriptorProvider again adds no members, since IDescriptorProvider already
 * inherits it.
 */
using System;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.MetaData.DescriptorsProvider {
  /// <summary>
  /// Questa interfaccia permette di leggere la meta-descrizione di una
  /// applicazione o componente definitia tramite TSRE
  /// </summary>
  public interface IFullDescriptorProvider : IDescriptorProvider, IServiceDescriptorProvider {
    #region method

    void PublishQuery(IQueryDescriptorItemDescriptor item);

    /// <summary>
    /// Two PublishNamedQuery overloads: one without a description, and one taking it apart from the
    /// item as IDescriptorsDal does.
    /// </summary>
    void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item);

    void DeleteNamedQuery(INamedQueryDescriptorItemDescriptor item);

    void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item, string description);

    bool DeleteQuery(Guid id);

    /// <summary>
    /// DeleteQuery also accepts the item itself, beside the Guid overload.
    /// </summary>
    bool DeleteQuery(IQueryDescriptorItemDescriptor item);

    void PublishComponentSettings(IComponentSettingsItemDescriptor item, bool forceNewElement = false);

    void DeleteComponentSettings(IComponentSettingsItemDescriptor item);

    bool DeleteComponentSettings(int id);

    #endregion method
  }
}
