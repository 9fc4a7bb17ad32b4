// Stand-in for the DevExpress pivot grid's localizer and printing options (see PivotGridControl.cs): the texts
// the grid shows (totals, empty areas) come from the active localizer, which a program may replace.
namespace DevExpress.XtraPivotGrid.Localization
{
    public enum PivotGridStringId
    {
        TotalGrand,
        TotalSum,
        ColumnSortByInfo,
        FilterHeadersAreaText,
        ColumnHeadersAreaText,
        DataHeadersAreaText,
        RowHeadersAreaText,
    }
}

namespace DevExpress.XtraPivotGrid.Localization
{
    public class PivotGridLocalizer
    {
        private static PivotGridLocalizer _active = new PivotGridLocalizer();

        /// <summary>The localizer of every pivot grid of the process.</summary>
        public static PivotGridLocalizer Active
        {
            get => _active;
            set => _active = value ?? new PivotGridLocalizer();
        }

        public static string GetString(PivotGridStringId id) => Active.GetLocalizedString(id);

        public virtual string GetLocalizedString(PivotGridStringId id)
        {
            switch (id)
            {
                case PivotGridStringId.TotalGrand: return "Grand Total";
                case PivotGridStringId.TotalSum: return "Total";
                case PivotGridStringId.ColumnSortByInfo: return "Sort \"{0}\" by This Row";
                case PivotGridStringId.FilterHeadersAreaText: return "Drop Filter Fields Here";
                case PivotGridStringId.ColumnHeadersAreaText: return "Drop Column Fields Here";
                case PivotGridStringId.DataHeadersAreaText: return "Drop Data Items Here";
                case PivotGridStringId.RowHeadersAreaText: return "Drop Row Fields Here";
                default: return id.ToString();
            }
        }
    }
}

namespace DevExpress.XtraPrinting
{
    public class PdfDocumentOptions
    {
        public string Application { get; set; } = "";
        public string Title { get; set; } = "";
        public string Author { get; set; } = "";
        public string Subject { get; set; } = "";
    }

    public class PdfExportOptions
    {
        public PdfDocumentOptions DocumentOptions { get; } = new PdfDocumentOptions();
    }
}
