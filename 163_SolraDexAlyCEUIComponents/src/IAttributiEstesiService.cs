using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Service per gli attributi estesi
    /// </summary>
    public interface IAttributiEstesiService: IComplexControlService, IWithBinderService {
        /// <summary>
        /// Lancia la lookup per inserire un range di valori nelle combo delle gestioni collegate
        /// </summary>
        void StartLookupGestioneCollegataRange();

        /// <summary>
        /// Lancia la lookup per inserire un range di valori nelle combo degli attributi estesi
        /// </summary>
        void StartLookupRange(IAttributiEstesiAnagContract anagAttributo);

        /// <summary>
        /// Writes an edited value into the given row and column.
        /// </summary>
        void SetEditedValue(IRow row, string colName, object val);
    }
}
