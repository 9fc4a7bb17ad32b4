/*
 * Parses a relation line of whitespace-separated tokens into a SuggestedRelation. The tokens are
 * the property name, cardinality, parent table and child table, followed by alternating parent and
 * child field names that are paired in order. Malformed lines throw a plain Exception.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    internal abstract class RelationLineParseBase
    {
        private char[] separators = new[] { ' ', '\t' };

        protected RelationLineParseBase() { }

        protected SuggestedRelation ParseRelation(string relationLine) {

            //split
            var tokens = relationLine.Split(separators, StringSplitOptions.RemoveEmptyEntries);
            if (tokens.Length < 6) {
                throw new Exception(
                    "Syntax error. La sistassi corretta è:\n"
                    + "<REL>::=NomeProprietà <MUL> ParentTable ChildTable ParentField1 ChildField1 ... ParentFieldn ChildFieldn\n"
                    + "MUL::=[1:*|01:*|1:01]");
            }
            var propertyName = tokens[0];
            var cardinality = tokens[1];
            var parentTable = tokens[2];
            var childTable = tokens[3];
            var parentFields = new List<string>();
            var childFields = new List<string>();
            // Token position decides the side: even indexes are parent fields and odd ones child
            // fields. Example: Righe 1:* TESTATE RIGHE ID ID_TESTATA pairs ID with ID_TESTATA.
            for (var i = 4; i < tokens.Length; i++) {
                if (i % 2 == 0)
                    parentFields.Add(tokens[i]);
                else
                    childFields.Add(tokens[i]);
            }

            // An odd count of field tokens leaves one list longer and is rejected; e.g. seven
            // tokens give two parent fields and one child field.
            if (parentFields.Count != childFields.Count) {
                throw new Exception("Syntax error. Il numero di campi in relazione non coincide");
            }
            var relation = new SuggestedRelation(parentTable, childTable);
            relation.Cardinality = cardinality;
            relation.NavigationPropertyName = propertyName;

            using (var enumerableParent = parentFields.GetEnumerator()) {
                using (var enumerableChild = childFields.GetEnumerator()) {
                    while (enumerableParent.MoveNext() && enumerableChild.MoveNext()) {
                        relation.AddParentChildPairs(enumerableParent.Current, enumerableChild.Current);
                    }
                }
            }

            return relation;
        }
    }
}
