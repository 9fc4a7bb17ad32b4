using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Interfaccia di provider EnhQuery
    /// </summary>
    public interface IEnhQueryProvider : ICloneable, IDisposable {
        /// <summary>
        /// Identifies the provider.
        /// </summary>
        string Identifier { get; }

        //Il nome e' sostituibile dal client
        string Name { get; set; }

        bool IsStandard { get; } 
        IList<EnhQueryNode> QueryNodes { get; }

        /// <summary>
        /// FilterInfo for the lookup of a node; GetLookupInfoProvider returns a function that
        /// produces it when called.
        /// </summary>
        FilterInfo GetLookupInfo( EnhQueryNode node);
        Func<FilterInfo> GetLookupInfoProvider(EnhQueryNode node);
        object GetRuntimeValue(EnhQueryNode node);
    }
}
