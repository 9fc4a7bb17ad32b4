/*
 * Turns one relation line into a SuggestedRelation through the shared base parser and records it
 * as a suggested internal relation on the TablesAndRelations given at construction.
 */
namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    internal class InternalRelationLineParse: RelationLineParseBase, ILineParser
    {
        protected TablesAndRelations tablesAndRelations;

        public InternalRelationLineParse(TablesAndRelations tablesAndRelations) {
            this.tablesAndRelations = tablesAndRelations;
        }

        public void Parse(string line) {
            var relation = ParseRelation(line);
            tablesAndRelations.AddSuggestedInternalRelation(relation);
        }
    }
}
