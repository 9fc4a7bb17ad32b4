/*
 * Parses one line of a definition-file section, as fed by TablesAndRelations.Load.
 */
namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    interface ILineParser
    {
        void Parse(string line);        
    }
}
