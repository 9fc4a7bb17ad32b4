namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A list box of range values, shown in <see cref="Columns"/> columns.
    /// </summary>
    public class TMSList : BaseRangeValuesControl
    {
        public int Columns { get; set; }
    }
}
