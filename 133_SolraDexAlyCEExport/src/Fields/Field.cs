/*
 * Abstract base for export columns that stores name, cell type, title and width as settable
 * properties and leaves value formatting to subclasses.
 */
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Shared;
using static SolraDex.AlyCE.Export.SpreadSheet;

namespace SolraDex.AlyCE.Export.Fields
{
    public abstract class Field : IField
    {
        public abstract string GetValueString(IGetPropertyValue riga);
        public string PropertyName { get; set; }
        public SpreadCellType Type { get; set; }
        public string Title { get; set; }

        public ushort Width { get; set; }

        protected Field()
        {
        }
    }
}
