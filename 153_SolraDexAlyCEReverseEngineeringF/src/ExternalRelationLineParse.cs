/*
 * Turns one relation line into a SuggestedRelation through the shared base parser and records it
 * as a suggested external relation on the TablesAndRelations given at construction.
 */
namespace SolraDex.AlyCE.ReverseEngineeringFromDB {
    internal class ExternalRelationLineParse: RelationLineParseBase, ILineParser
    {
        protected TablesAndRelations tablesAndRelations;

        public ExternalRelationLineParse(TablesAndRelations tablesAndRelations) {
            this.tablesAndRelations = tablesAndRelations;
        }

        public void Parse(string line) {
            var relation = ParseRelation(line);
            tablesAndRelations.AddSuggestedExternalRelation(relation);
        }

    }
}
