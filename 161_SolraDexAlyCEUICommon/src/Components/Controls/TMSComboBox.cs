namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A drop-down list of range values.
    /// </summary>
    public class TMSComboBox : BaseRangeValuesControl
    {
        /// <summary>
        /// Fills the list with the range values of the metadata indicator.
        /// </summary>
        public void InitializeByIndicator(string indicatorName)
        {
            RangeValues = GetRangeValues(indicatorName);
        }
    }
}
