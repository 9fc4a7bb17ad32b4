/*
 * Column contract for exporters: value key, cell type, header title, width and row-to-text
 * conversion.
 */
using static SolraDex.AlyCE.Export.SpreadSheet;
using SolraDex.AlyCE.Export.Rows;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Export.Interface
{
    public interface IField
    {
        string PropertyName { get; }

        SpreadCellType Type { get; }

        string Title { get; }

        ushort Width { get; }

        string GetValueString(IGetPropertyValue riga);
    }
}
