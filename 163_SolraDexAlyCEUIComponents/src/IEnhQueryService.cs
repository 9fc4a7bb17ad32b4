/*
 * Defines the comparison operators and null-handling choices of an enhanced-query control, and the
 * service its UI controller calls to render it, create, delete and reorder nodes by alias, show
 * value lists and save the current query provider.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    public enum EnhQueryComparer {
        Equal,
        NotEqual,
        GreaterThan,
        LessThan,
        GreaterThanOrEqual,
        LessThanOrEqual,
        Contains,
        NotContains,
        StartsWith,
        NotStartsWith,
        EndsWith,
        NotEndsWith,

        Between,
        NotBetween,

        In,
        NotIn
    }

    public enum EnhQueryNullHandling {
        None,
        No,
        Yes
    }
    /// <summary>
    /// Servizi offerti al controller di UI
    /// </summary>
    public interface IEnhQueryService : IComplexControlService, IWithBinderService {
       
        /// <summary>
        /// These map each operator or null-handling value to the string shown for it.
        /// </summary>
        IDictionary<EnhQueryComparer, string> GetComparerSymbols();
        IDictionary<EnhQueryNullHandling, string> GetNullHandlingSymbols();
        void Render();
        void Create(string alias);
        void Delete(string alias);
        string GetContextName();

        /// <summary>
        /// CanMoveToTop lets the caller check an alias before calling MoveToTop with it.
        /// </summary>
        bool CanMoveToTop(string alias);
        void MoveToTop(string alias);
        void ShowValuesIn(string alias);
        void CloseValuesIn();
        void Reset();
        
        void StartEditlayout(string id);
        
        /// <summary>
        /// imposta lo IEnhQueryProvider corrente
        /// </summary>
        string SaveQueryProvider(IEnhQueryProvider queryProvider);
    }
}
