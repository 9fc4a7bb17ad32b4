/*
 * Contract for writers that save content to a file path and separately check that path.
 */
using SolraDex.AlyCE.Export.Fields;
using SolraDex.AlyCE.Export.Rows;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Export.Interface
{
    public interface IExport
    {
        void Export(string filePath, IContent dati);
        bool IsValid(string filePath);
    }
}
