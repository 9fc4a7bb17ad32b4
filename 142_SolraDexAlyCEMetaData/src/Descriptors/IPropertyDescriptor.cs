/*
 * Describes one entity property: its names, descriptions, key and mandatory flags, order, domain
 * rules, default value, accessor visibility and database mapping. The get-only flags such as
 * IsReadOnly, IsDBMapped, IsRangeValue and IsConcurrencyValue cannot be set through this
 * interface. ConcurencyStrategy is nullable, so a property may carry no optimistic concurrency
 * strategy.
 */
using System;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.IPersist;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared.Resources;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IPropertyDescriptor {
    string EntityName { get; set; }

    string PropertyName { get; set; }

    IDescriptions Descriptions { get; set; }

    bool IsKey { get; set; }

    int Order { get; set; }

    bool Mandatory { get; set; }

    IPropertyDomainInfo PropertyDomainInfo { get; set; }

    string DefaultValue { get; set; }

    Modifier GetModifier { get; set; }

    Modifier SetModifier { get; set; }

    bool IsReadOnly { get; }

    IPropertyDBMapDescriptor PropertyDBMapDescriptor { get; set; }

    bool IsDBMapped { get; }

    bool IsDistinctAllowed { get; }

    bool IsRTrimmed { get; }

    bool IsDescription { get; set; }

    bool IsRangeValue { get; }

    bool IsConcurrencyValue { get; }

    Nullable<OptimisticConcurrencyStrategy> ConcurencyStrategy { get; set; }
  }
}
