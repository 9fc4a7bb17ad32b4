/*
 * Translates in both directions between a per-column UI query filter (comparer, value or values,
 * null handling, sort order) and the nested SearchGroup/SearchElement tree used for searching. Map
 * builds one group per filter and expresses negated comparers by setting
 * SearchLogicalOperators.Not on a group while mapping to the positive SearchComparer. Where
 * requested, it appends a null-handling element whose Value is null. SetState reads such a tree
 * back: it picks the child whose first element's PropertyName equals the filter's alias,
 * recognises the shape Map produced (flat, Not-wrapped, between or in), and restores comparer,
 * values and null handling, throwing if nothing could be recovered. The two comparer conversions
 * are inverses on the non-negated values, which is what lets a round trip restore the comparer.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;

    internal static class EnhQueryFilterMapper
    {
        /// <summary>
        /// Shared framework logger, used only by SetState: a debug message when the column is
        /// absent from the filter and an error message before the unmappable-filter exception.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        // ##### MAP #####

        internal static SearchNode Map(this EnhQueryFilter item)
        {
            // expect
            //   actual: new(column, filterCondition)
            // generates
            //   extended: old(new(column, filterCondition))

            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // Dispatches on the comparer to one of three tree shapes. Negation sits in a different
            // place per shape: NotStartsWith/NotEndsWith wrap the flat group via Not, which marks
            // the inner group. NotBetween and NotIn instead set Not on the outermost group that
            // MapBetween/MapIn return. SetState relies on exactly these positions to tell the
            // variants apart.
            switch (item.Comparer)
            {
                case EnhQueryComparer.Equal:
                case EnhQueryComparer.NotEqual:
                case EnhQueryComparer.GreaterThan:
                case EnhQueryComparer.LessThan:
                case EnhQueryComparer.GreaterThanOrEqual:
                case EnhQueryComparer.LessThanOrEqual:
                case EnhQueryComparer.Contains:
                case EnhQueryComparer.NotContains:
                case EnhQueryComparer.StartsWith:
                case EnhQueryComparer.EndsWith:
                    {
                        return MapDefault(item);
                    }

                case EnhQueryComparer.NotStartsWith:
                case EnhQueryComparer.NotEndsWith:
                    {
                        // ToSearchComparer turns NotStartsWith into StartsWith and NotEndsWith
                        // into EndsWith, so the negation is carried only by the Not operator set
                        // inside Not(). When Not() returns null, so does Map.
                        return Not(MapDefault(item));
                    }

                case EnhQueryComparer.Between:
                    {
                        return MapBetween(item);
                    }

                case EnhQueryComparer.NotBetween:
                    {
                        SearchNode between = MapBetween(item);

                        between.Operator = SearchLogicalOperators.Not;

                        return between;
                    }

                case EnhQueryComparer.In:
                    {
                        return MapIn(item);
                    }

                case EnhQueryComparer.NotIn:
                    {
                        SearchNode @in = MapIn(item);

                        @in.Operator = SearchLogicalOperators.Not;

                        return @in;
                    }

                default:
                    {
                        string msg = string.Format("unhandled comparer: {0}", item.Comparer);

                        throw new ArgumentOutOfRangeException("item", item, msg);
                    }
            }
        }

        /// <summary>
        /// Appends at most one element with Value null for the column: NotEqual null for No, Equal
        /// null for Yes, nothing for None. The null Value is what the reverse mapping uses to tell
        /// null-handling elements from ordinary ones.
        /// </summary>
        private static void MapNullHandling(EnhQueryFilter item, SearchGroup group)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // The first element of an empty group gets Equal as its logical operator and any later
            // element Or. For example, MapDefault with a valid value and NullHandling No yields
            // [And x op v, Or x != null], while an invalid value yields just [Equal x != null].
            SearchLogicalOperators nullOperator = group.Count == 0
                ? SearchLogicalOperators.Equal
                : SearchLogicalOperators.Or;

            switch (item.NullHandling)
            {
                case EnhQueryNullHandling.No:
                    {
                        var sne = new SearchElement
                        {
                            Operator = nullOperator,
                            PropertyName = item.Alias,
                            Comparer = SearchComparer.NotEqual,
                            Value = null
                        };

                        group.AddSearch(sne);

                        break;
                    }

                case EnhQueryNullHandling.Yes:
                    {
                        var sne = new SearchElement
                        {
                            Operator = nullOperator,
                            PropertyName = item.Alias,
                            Comparer = SearchComparer.Equal,
                            Value = null
                        };

                        group.AddSearch(sne);

                        break;
                    }

                case EnhQueryNullHandling.None:
                    {
                        break;
                    }

                default:
                    {
                        string msg = string.Format("NullHandling unhandled: {0}", item.NullHandling);

                        throw new ArgumentOutOfRangeException("item", msg);
                    }
            }
        }

        /// <summary>
        /// A flat filter is mapped only when its value is neither null nor an empty string and its
        /// alias is non-empty; otherwise MapDefault emits at most the null-handling element.
        /// </summary>
        private static bool IsValidValue(EnhQueryFilter filter)
        {
            object value = filter.Value;

            if (value == null || Equals(value, string.Empty))
            {
                return false;
            }

            if (string.IsNullOrEmpty(filter.Alias))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Applies the same rule to both bounds: either bound being null or an empty string, or an
        /// empty alias, drops the whole range and leaves only null handling.
        /// </summary>
        private static bool IsValidValueBetween(EnhQueryFilter filter)
        {
            object value = filter.Value;

            if (value == null || Equals(value, string.Empty))
            {
                return false;
            }

            value = filter.ValueBetween;

            if (value == null || Equals(value, string.Empty))
            {
                return false;
            }

            return !string.IsNullOrEmpty(filter.Alias);
        }

        /// <summary>
        /// Marks the node with Not and wraps it in a fresh group, so the negated group sits one
        /// level down; GetAlias and SetState both look through this extra level. Returns null
        /// instead when the node reports IsNotCompleted.
        /// </summary>
        private static SearchNode Not(SearchNode node)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            if (node.IsNotCompleted())
            {
                return null;
            }

            node.Operator = SearchLogicalOperators.Not;

            var sub = new SearchGroup();

            sub.AddSearch(node);

            return sub;
        }

        // ##### MAP #####

        private static SearchNode MapDefault(EnhQueryFilter item)
        {
            // generates: new(new(new(EnhFilterColumn.Alias, EnhFilterComparer.X.To<SearchComparer>(), Value)))

            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // The result is a group of up to two elements: the comparison (operator And) when the
            // value is valid, then the null-handling element. It comes back empty when the value
            // is invalid and NullHandling is None.
            var doneGroup = new SearchGroup();

            if (IsValidValue(item))
            {
                var searchElement = new SearchElement
                {
                    Operator = SearchLogicalOperators.And,
                    PropertyName = item.Alias,
                    Comparer = item.Comparer.ToSearchComparer(),
                    Value = item.Value
                };

                doneGroup.AddSearch(searchElement);
            }

            MapNullHandling(item, doneGroup);

            return doneGroup;
        }

        private static SearchNode MapBetween(EnhQueryFilter item)
        {
            // generates: new(new(new(Ge(new(EnhFilterColumn.Alias, EnhFilterComparer.Ge, Value))), and, new(Le(new(EnhFilterColumn.Alias, EnhFilterComparer.Le, ValueBetween))))
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // Builds three levels: doneGroup holds betweenGroup, which holds between with the
            // lower (>= Value) and upper (<= ValueBetween) elements. For example, Value 1,
            // ValueBetween 5 and NullHandling Yes give done[betweenGroup[between[And x>=1, And
            // x<=5], Or x=null]].
            var doneGroup = new SearchGroup();
            var betweenGroup = new SearchGroup();
            var between = new SearchGroup();

            if (IsValidValueBetween(item))
            {
                var searchElementL = new SearchElement
                {
                    Operator = SearchLogicalOperators.And,
                    PropertyName = item.Alias,
                    Comparer = SearchComparer.GreaterThanOrEqual,
                    Value = item.Value
                };

                between.AddSearch(searchElementL);

                var searchElementU = new SearchElement
                {
                    Operator = SearchLogicalOperators.And,
                    PropertyName = item.Alias,
                    Comparer = SearchComparer.LessThanOrEqual,
                    Value = item.ValueBetween
                };

                between.AddSearch(searchElementU);

                // If either bound is missing, betweenGroup stays out of doneGroup, so the null
                // element below is added to doneGroup directly.
                betweenGroup.Add(between);
                doneGroup.Add(betweenGroup);
            }

            // doneGroup.Count is above zero only when the range was valid. In that case the null
            // element goes beside the range inside betweenGroup, where GetAllNullHandlingElements
            // still finds it but TryHandleBetweenNotBetween, which reads only the inner group,
            // does not.
            MapNullHandling(item, doneGroup.Count > 0 ? betweenGroup : doneGroup);

            return doneGroup;
        }

        private static SearchNode MapIn(EnhQueryFilter item)
        {
            // generates: null / new(columns.IN(new(column, comparer, new(assigned values))))

            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // Each entry of ValuesIn becomes an Or-joined Equal element; for example, values 3 and
            // 7 with NullHandling None give done[search[Or x=3, Or x=7]]. Unlike the flat and
            // between shapes, the entries pass through no validity check.
            var doneGroup = new SearchGroup();
            var searchGroup = new SearchGroup();

            foreach (object val in item.ValuesIn)
            {
                var searchElement = new SearchElement
                {
                    Operator = SearchLogicalOperators.Or,
                    PropertyName = item.Alias,
                    Comparer = SearchComparer.Equal,
                    Value = val
                };

                searchGroup.AddSearch(searchElement);
            }

            MapNullHandling(item, searchGroup);

            // With no values and NullHandling None the search group stays empty, and an empty
            // doneGroup is returned; GetAlias reports an empty string for such a group.
            if (searchGroup.Count > 0)
            {
                doneGroup.Add(searchGroup);
            }

            return doneGroup;
        }

        // ##### UTILITY #####

        private static SearchComparer ToSearchComparer(this EnhQueryComparer comparer)
        {
            // Maps each simple comparer to its SearchComparer; the Not-prefixed string comparers
            // collapse to their positive form because a Not group carries the negation. Between,
            // NotBetween, In and NotIn reach the default and throw, since Map routes them to their
            // own builders.
            switch (comparer)
            {
                case EnhQueryComparer.Equal:
                    {
                        return SearchComparer.Equal;
                    }

                case EnhQueryComparer.NotEqual:
                    {
                        return SearchComparer.NotEqual;
                    }

                case EnhQueryComparer.GreaterThan:
                    {
                        return SearchComparer.GreaterThan;
                    }

                case EnhQueryComparer.LessThan:
                    {
                        return SearchComparer.LessThan;
                    }

                case EnhQueryComparer.GreaterThanOrEqual:
                    {
                        return SearchComparer.GreaterThanOrEqual;
                    }

                case EnhQueryComparer.LessThanOrEqual:
                    {
                        return SearchComparer.LessThanOrEqual;
                    }

                case EnhQueryComparer.Contains:
                    {
                        return SearchComparer.Contains;
                    }

                case EnhQueryComparer.NotContains:
                    {
                        return SearchComparer.NotContains;
                    }

                case EnhQueryComparer.StartsWith:
                case EnhQueryComparer.NotStartsWith:
                    {
                        return SearchComparer.StartsWith;
                    }

                case EnhQueryComparer.EndsWith:
                case EnhQueryComparer.NotEndsWith:
                    {
                        return SearchComparer.EndsWith;
                    }

                default:
                    {
                        throw new ArgumentOutOfRangeException("comparer", comparer, "unhandled value");
                    }
            }
        }

        private static EnhQueryComparer ToEnhQueryComparer(this SearchComparer comparer)
        {
            // Reverses ToSearchComparer for the ten SearchComparer values listed. Negated, range
            // and set comparers are rebuilt by the SetState helpers from the tree shape, not from
            // the element's comparer.
            switch (comparer)
            {
                case SearchComparer.Equal:
                    {
                        return EnhQueryComparer.Equal;
                    }

                case SearchComparer.NotEqual:
                    {
                        return EnhQueryComparer.NotEqual;
                    }

                case SearchComparer.GreaterThan:
                    {
                        return EnhQueryComparer.GreaterThan;
                    }

                case SearchComparer.LessThan:
                    {
                        return EnhQueryComparer.LessThan;
                    }

                case SearchComparer.GreaterThanOrEqual:
                    {
                        return EnhQueryComparer.GreaterThanOrEqual;
                    }

                case SearchComparer.LessThanOrEqual:
                    {
                        return EnhQueryComparer.LessThanOrEqual;
                    }

                case SearchComparer.Contains:
                    {
                        return EnhQueryComparer.Contains;
                    }

                case SearchComparer.NotContains:
                    {
                        return EnhQueryComparer.NotContains;
                    }

                case SearchComparer.StartsWith:
                    {
                        return EnhQueryComparer.StartsWith;
                    }

                case SearchComparer.EndsWith:
                    {
                        return EnhQueryComparer.EndsWith;
                    }

                default:
                    {
                        throw new ArgumentOutOfRangeException("comparer", comparer, "unhandled value");
                    }
            }
        }

        // ##### SET STATE #####

        internal static void SetState(this EnhQueryFilter item, IDictionary<string, OrderTypes> sortOrders)
        {
            // expect: new(column, filterCondition)

            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (sortOrders == null)
            {
                return;
            }

            // If sortOrders is null, or it has no entry for the alias, Order is left as it was.
            string alias = item.Alias;

            if (!sortOrders.ContainsKey(alias))
            {
                return;
            }

            OrderTypes orderType = sortOrders[alias];

            item.Order = orderType;
        }

        internal static void SetState(this EnhQueryFilter item, SearchGroup filter)
        {
            // expect: old(new(column, filterCondition))

            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (filter == null)
            {
                return;
            }

            // done starts false and is set by whichever helper recognises the shape. It ends true
            // if either the comparison or a null-handling element was recovered.
            const bool NotIsDone = false;

            bool done = NotIsDone;
            string alias = item.Alias;

            // SingleOrDefault throws if two children report the same alias. GetAlias casts every
            // child to SearchGroup, so this level of the filter must contain only groups.
            SearchNode subGroup =
                filter.SingleOrDefault(n => Equals(GetAlias(n), alias));

            // mapping not found, likely due to column added
            if (subGroup == null)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("node '{0}' not found in provided filter", alias);
                }

                return;
            }

            var searchGroup = (SearchGroup)subGroup;

            // unexpected condition; default filter group contains a nested group(?);
            // try to handle special cases: not null / not x (starts with, ends with, between, not between, in, not in)
            if (!(searchGroup.ElementAt(0) is SearchElement))
            {
                // isNot is read from the outer group, where NotBetween and NotIn put Not. For
                // NotStartsWith/NotEndsWith the outer group is the fresh wrapper from Not(), and
                // the Not sits on the inner group checked in case B1.
                bool isNotOperator = searchGroup.Operator == SearchLogicalOperators.Not;

                // uncover the real filter element from its unhandled parent
                searchGroup = (SearchGroup)searchGroup.ElementAt(0);

                TryHandleSpecialCases(item, searchGroup, isNot: isNotOperator, done: ref done);
            }
            else
            {
                // This is the flat group from MapDefault, whose first child is a SearchElement.
                TryHandleDefault(item, searchGroup, done: ref done);
            }

            // handle null definition belonging to the "main" filter group
            searchGroup = (SearchGroup)subGroup;

            // Runs on the original subGroup rather than the descended one and searches it
            // recursively, so a null element at any depth is found. Finding one alone counts as
            // success, e.g. a column with an invalid value and NullHandling Yes.
            done = HandleNullHandlingDefinition(item, searchGroup, done);

            if (done == NotIsDone)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("EnhQueryFilterMapper.SetState: unable to map filter '{0}' to item '{1}'", filter, item);
                }

                // Reached when neither a comparison nor a null element was recognised, e.g. a flat
                // group with two non-null elements and no null element.
                throw new ArgumentOutOfRangeException("filter", "invalid mapping: unhandled");
            }
        }

        private static void TryHandleDefault(EnhQueryFilter item, SearchGroup group, ref bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // Exactly one non-null element is required. With zero (only a null-handling element)
            // or several, done is left untouched for the null-handling step to decide.
            IList<SearchElement> elements = GetNotNullHandlingElements(group);

            if (elements.Count != 1)
            {
                return;
            }

            SearchElement element = elements.Single();

            // A flat group carries no negated comparers, so an element marked Not is rejected
            // instead of being mapped.
            if (element.Operator == SearchLogicalOperators.Not)
            {
                throw new ArgumentException(
                      "illegal comparer: unexpected 'SearchLogicalOperators.Not' found", "group");
            }

            item.Comparer = element.Comparer.ToEnhQueryComparer();
            item.Value = element.Value;

            done = true;
        }

        private static void TryHandleSpecialCases(EnhQueryFilter item, SearchGroup group, bool isNot, ref bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // (A) '(between / not between)'
            if (group.Count > 0 && group.ElementAt(0) is SearchGroup)
            {
                TryHandleBetweenNotBetween(item, group, isNot: isNot, done: ref done);
            }
            // (B) 'not starts with / not ends with / in / not in'
            else if (group.Count > 0 && group.ElementAt(0) is SearchElement)
            {
                // The Cast inside GetNotNullHandlingElements requires every child here to be a
                // SearchElement, which holds for the Not-wrapped and in shapes.
                IList<SearchElement> elements = GetNotNullHandlingElements(group);

                // (B1) 'not starts with / not ends with'
                if (elements.Count == 1 && group.Operator == SearchLogicalOperators.Not)
                {
                    HandleNotStartsWithNotEndsWith(item, elements, done: ref done);
                }
                // (B2) 'in/not in'
                else if (elements.All(f => f.Operator == SearchLogicalOperators.Equal || f.Operator == SearchLogicalOperators.Or))
                {
                    // All is true on an empty list, so an in group holding only a null-handling
                    // element still maps to In or NotIn.
                    HandleInNotIn(item, elements, isNot: isNot, done: ref done);
                }
            }
        }

        private static void TryHandleBetweenNotBetween(EnhQueryFilter item, SearchGroup group, bool isNot, ref bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // Reads the inner between group; any null element sits one level up in betweenGroup
            // and is not seen here.
            IList<SearchElement> elements =
                   GetNotNullHandlingElements((SearchGroup)group.ElementAt(0));

            if (elements.Count != 2 ||
                !elements.All(
                      f =>
                      f.Operator == SearchLogicalOperators.Equal || f.Operator == SearchLogicalOperators.And))
            {
                return;
            }

            // The first non-null element is taken as the lower bound and the last as the upper,
            // matching the order in which MapBetween adds them.
            item.Comparer = isNot ? EnhQueryComparer.NotBetween : EnhQueryComparer.Between;

            SearchElement element = elements.First();
            item.Value = element.Value;

            element = elements.Last();
            item.ValueBetween = element.Value;

            done = true;
        }

        private static void HandleNotStartsWithNotEndsWith(EnhQueryFilter item, IList<SearchElement> elements, ref bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (elements == null)
            {
                throw new ArgumentNullException("elements");
            }

            // Single needs exactly one element, which the caller's Count == 1 check guarantees.
            SearchElement element = elements.Single();

            switch (element.Comparer.ToEnhQueryComparer())
            {
                case EnhQueryComparer.StartsWith:
                    {
                        item.Comparer = EnhQueryComparer.NotStartsWith;
                        break;
                    }

                case EnhQueryComparer.EndsWith:
                    {
                        item.Comparer = EnhQueryComparer.NotEndsWith;
                        break;
                    }

                default:
                    {
                        string msg =
                              string.Format(
                                  "illegal comparer: expected 'StartsWith/EndsWith' but was '{0}'",
                                  item.Comparer);

                        throw new ArgumentException(msg, "elements");
                    }
            }

            item.Value = element.Value;

            done = true;
        }

        private static void HandleInNotIn(EnhQueryFilter item, IList<SearchElement> elements, bool isNot, ref bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (elements == null)
            {
                throw new ArgumentNullException("elements");
            }

            item.Comparer = isNot ? EnhQueryComparer.NotIn : EnhQueryComparer.In;

            // Appends to ValuesIn; entries already in the list stay.
            foreach (SearchElement element in elements)
            {
                item.ValuesIn.Add(element.Value);
            }

            done = true;
        }

        private static IList<SearchElement> GetNotNullHandlingElements(SearchGroup group)
        {
            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // The Cast throws if the group holds a nested group, so callers pass only leaf groups.
            // Elements with a null Value are the null-handling markers from MapNullHandling and
            // are dropped.
            return
                group.Cast<SearchElement>().Where(e => e.Value != null).
                    ToList();
        }

        // item.NullHandling: looks for null checking condition
        private static bool HandleNullHandlingDefinition(EnhQueryFilter item, SearchGroup group, bool done)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (group == null)
            {
                throw new ArgumentNullException("group");
            }

            // SingleOrDefault throws if the subtree holds more than one null element; Map adds at
            // most one per column.
            SearchElement element = GetAllNullHandlingElements(group).SingleOrDefault();

            if (element != null)
            {
                // A null element whose comparer is neither Equal nor NotEqual sets None yet still
                // counts as done.
                EnhQueryNullHandling result = EnhQueryNullHandling.None;

                if (element.Comparer == SearchComparer.Equal)
                {
                    result = EnhQueryNullHandling.Yes;
                }
                else if (element.Comparer == SearchComparer.NotEqual)
                {
                    result = EnhQueryNullHandling.No;
                }

                item.NullHandling = result;

                done = true;
            }

            return done;
        }

        /// <summary>
        /// Walks depth-first: yields this group's null-valued elements first, then recurses into
        /// each child group in order.
        /// </summary>
        private static IEnumerable<SearchElement> GetAllNullHandlingElements(SearchGroup root)
        {
            IEnumerable<SearchElement> elements =
                  root.OfType<SearchElement>().Where(e => e.Value == null);

            foreach (SearchElement result in elements)
            {
                yield return result;
            }

            IEnumerable<SearchGroup> children = root.OfType<SearchGroup>();

            foreach (SearchGroup child in children)
            {
                IEnumerable<SearchElement> childElements =
                      GetAllNullHandlingElements(child);

                foreach (SearchElement element in childElements)
                {
                    yield return element;
                }
            }
        }

        private static string GetAlias(SearchNode item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            // Each child of the filter must be a SearchGroup, or this cast throws.
            var group = (SearchGroup)item;

            if (group.Count == 0)
            {
                return string.Empty;
            }

            // Descends at most two levels of first-child groups, which covers both the between
            // shape (done, then betweenGroup, then between) and the extra wrapper added by Not().
            if (group.First() is SearchGroup)
            {
                group = (SearchGroup)group.ElementAt(0);
            }

            // catch possible 'not' operator group wrapper
            if (group.First() is SearchGroup)
            {
                group = (SearchGroup)group.ElementAt(0);
            }

            // The Cast requires the group reached to hold only elements. The first element's
            // PropertyName names the column, since every element Map creates for a filter uses the
            // same alias.
            IList<SearchElement> elements = group.Cast<SearchElement>().ToList();

            if (elements.Count == 0)
            {
                return string.Empty;
            }

            return elements.First().PropertyName;
        }
    }
}
