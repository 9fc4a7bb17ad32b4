/*
 * Turns a deplevel string into a DeserializationChain with an ANTLR lexer and parser, and uses
 * that chain to list the entity descriptors reached through a relation.
 * GetEntityDescriptorByRelation parses the relation's string, then walks the chain recursively.
 * Internal links are matched against InternalRelations. External links are matched against
 * ExternalRelations, and their dependent entities are re-read from DescriptorProvider.Instance by
 * name. The Navigation flags decide which of the two branches are followed at every depth, and the
 * bool paired with each descriptor is the typed flag of the relation that reached it.
 */
namespace SolraDex.AlyCE.Dal.DeserializationLevel
{
    using System.Collections.Generic;
    using System.Linq;
    using global::Antlr.Runtime;

    using Evolution.DeserializationLevel.Grammar;

    using SolraDex.AlyCE.MetaData.DescriptorsProvider;
    using SolraDex.AlyCE.MetaData.Descriptors;

    public static class DeserializationLevelParser
    {
        /// <summary>
        /// Parses a deplevel string.
        /// </summary>
        /// <param name="deserializationLevelString">The deplevel string.</param>
        /// <returns>An object that represent the deplevel.</returns>
        public static DeserializationChain Parse(string deserializationLevelString)
        {
            // Null or empty means no deplevel; GetEntityDescriptorByRelation turns this null into
            // an empty result.
            if (string.IsNullOrEmpty(deserializationLevelString))
            {
                return null;
            }

            ICharStream input = new ANTLRStringStream(deserializationLevelString);
            var lexer = new DeserializationLevelGrammarLexer(input);
            var tokenStream = new CommonTokenStream(lexer);
            var parser = new DeserializationLevelGrammarParser(tokenStream);
            // The result is returned without looking at NumberOfSyntaxErrors, so a malformed
            // string still yields whatever the parser built; call IsValid to learn whether it
            // parsed cleanly.
            return parser.deserializationLevel();
        }

        public static bool IsValid(string deserializationLevelString)
        {
            if (string.IsNullOrEmpty(deserializationLevelString))
            {
                return false;
            }

            ICharStream input = new ANTLRStringStream(deserializationLevelString);
            var lexer = new DeserializationLevelGrammarLexer(input);
            var tokenStream = new CommonTokenStream(lexer);
            var parser = new DeserializationLevelGrammarParser(tokenStream);
            // The full parse runs only for its error count and its result is discarded, so
            // checking with IsValid and then calling Parse parses the string twice.
            parser.deserializationLevel();

            return parser.NumberOfSyntaxErrors == 0;
        }

        public static IEnumerable<RelationChainDescriptor> GetRelationFromDeserializationChain(IRelationDescriptorCollection relations, DeserializationChainCollection chain)
        {
            // A null chain means no restriction: every relation is kept and paired with a null
            // nested chain.
            if (chain == null)
            {
                return relations.Select(rel => new RelationChainDescriptor(rel, null));
            }

            // An empty chain, unlike a null one, selects no relation at all.
            if (!chain.Any())
            {
                return Enumerable.Empty<RelationChainDescriptor>();
            }

            // A single "*" link selects every relation and gives each of them that same link, so
            // its nested chain applies to all of them; with three relations this yields three
            // descriptors that share one link.
            if (chain.Count == 1 && chain.First().EntityName.Equals("*"))
            {
                return relations.Select(rel => new RelationChainDescriptor(rel, chain.First()));
            }

            // Each link is matched by navigation property name. A link with an unknown name is
            // skipped, and two relations with the same name make SingleOrDefault throw.
            return chain.Select(link => new RelationChainDescriptor(
                        relations.SingleOrDefault(rel => rel.PrincipalNavigationPropertyName == link.EntityName), 
                        link))
                        .Where(rcd => rcd.RelationDescriptor != null);
        }

        /// <summary>
        /// Gets the entity descriptors that compose the deplevel.
        /// </summary>
        /// <param name="relation">The relation.</param>
        /// <param name="navigation">Behavioral switch for choosing which navigations to follow.</param>
        public static IEnumerable<KeyValuePair<IEntityDescriptor, bool>> GetEntityDescriptorByRelation(IRelationDescriptor relation, Navigation navigation)
        {
            // The relation supplies its own deplevel string; an empty one gives an empty result
            // through the null check below.
            DeserializationChain depLevel = Parse(relation.GetDLevel());

            if (depLevel != null)
            {
                var descriptorProvider = DescriptorProvider.Instance;
                // The dependent entity is looked up again through the shared provider by its name,
                // and the relations of the descriptor found there drive the walk.
                IEntityDescriptor entityDescriptor = descriptorProvider.FindDescriptorsFromEntityName(relation.DependentEntityDescriptor.EntityName);
                IList<KeyValuePair<IEntityDescriptor, bool>> entityDescriptorList = GetEntityDescriptorByRelation(entityDescriptor, depLevel, navigation, relation.IsTyped);

                // With External set, the dependent entity itself comes first, paired with the
                // relation's IsTyped; with only Internal set it is not listed, only what its chain
                // reaches.
                if (navigation.HasFlag(Navigation.External))
                {
                    entityDescriptorList.Insert(0, new KeyValuePair<IEntityDescriptor, bool>(entityDescriptor, relation.IsTyped));
                }

                return entityDescriptorList;
            }

            // An empty dictionary enumerates as no pairs, the same element type as the list
            // returned above.
            return new Dictionary<IEntityDescriptor, bool>();
        }

        /// <summary>
        /// The walk is depth-first and pre-order: each descriptor is followed at once by everything
        /// its own nested chain reaches, and duplicates are kept, so an entity reached twice
        /// appears twice.
        /// </summary>
        private static IList<KeyValuePair<IEntityDescriptor, bool>> GetEntityDescriptorByRelation(IEntityDescriptor entityDescriptor, DeserializationChain chain, Navigation navigation, bool isTyped)
        {
            IList<KeyValuePair<IEntityDescriptor, bool>> entityDescriptionList = new List<KeyValuePair<IEntityDescriptor, bool>>();

            if (navigation.HasFlag(Navigation.Internal))
            {
                foreach (var link in GetRelationFromDeserializationChain(entityDescriptor.InternalRelations, chain.InternalRelationChain))
                {
                    // Entities reached through internal relations are always paired with true.
                    entityDescriptionList.Add(new KeyValuePair<IEntityDescriptor, bool>(link.RelationDescriptor.DependentEntityDescriptor, true));

                    var linkedEntityDescriptionList = GetEntityDescriptorByRelation(link.RelationDescriptor.DependentEntityDescriptor, link.DeserializationChain, navigation, true);

                    if (linkedEntityDescriptionList != null && linkedEntityDescriptionList.Count > 0)
                    {
                        foreach (var keyValue in linkedEntityDescriptionList)
                        {
                            entityDescriptionList.Add(keyValue);
                        }
                    }
                }
            }

            if (navigation.HasFlag(Navigation.External))
            {
                foreach (var link in GetRelationFromDeserializationChain(entityDescriptor.ExternalRelations, chain.ExternalRelationChain))
                {
                    var descriptorProvider = DescriptorProvider.Instance;
                    // External dependents are resolved by entity name through the provider before
                    // they are added and walked.
                    IEntityDescriptor secondEntityDescriptor = descriptorProvider.FindDescriptorsFromEntityName(link.RelationDescriptor.DependentEntityDescriptor.EntityName);
                    entityDescriptionList.Add(new KeyValuePair<IEntityDescriptor, bool>(secondEntityDescriptor, link.RelationDescriptor.IsTyped));

                    // The same Navigation flags are passed down, so internal and external branches
                    // are both followed again at every nested level.
                    var linkedEntityDescriptionList = GetEntityDescriptorByRelation(secondEntityDescriptor, link.DeserializationChain, navigation, link.RelationDescriptor.IsTyped);

                    if (linkedEntityDescriptionList != null && linkedEntityDescriptionList.Count > 0)
                    {
                        foreach (var keyValue in linkedEntityDescriptionList)
                        {
                            entityDescriptionList.Add(keyValue);
                        }
                    }
                }
            }

            return entityDescriptionList;
        }
    }
}
