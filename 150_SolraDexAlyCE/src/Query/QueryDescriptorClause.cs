/*
 * Builds, walks and persists a tree of query filter clauses: a group joins child clauses under one
 * logical operator, and leaves are comparisons whose left side is a node and whose right side is
 * another node, a typed value list or a parameter. Every insertion or replacement goes through the
 * list type, which registers the nodes used by element clauses with the query at the root of the
 * tree and unregisters them on removal. The query is reached through the chain of Parent groups,
 * so nested groups must be attached before their elements can be registered. FromXml and ToXml
 * turn the tree into a ClauseGroup/ClauseElement XML shape and back, resolving nodes by alias
 * through the node manager.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Protocol;
using System.Xml.Linq;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Query
{
    [DataContract]
    [KnownType(typeof(QueryDescriptorClauseElement))]
    [KnownType(typeof(QueryDescriptorWhereElementValue))]
    public class QueryDescriptorClauseGroup : IQueryDescriptorClause, IEnumerable<QueryDescriptorClauseElement>
    {
        /// <summary>
        /// Combines the children; the same value is written to and read from the LogicalOperator
        /// XML attribute.
        /// </summary>
        [DataMember]
        private LogicalOperators logicalOperator;
        /// <summary>
        /// Owned list whose Add, Insert and indexer setter register nodes with ParentQuery and set
        /// Parent on child groups; mutate children only through it.
        /// </summary>
        [DataMember]
        private QueryDescriptorClauseList children;

        [DataMember]
        public QueryDescriptorClauseGroup Parent { get; internal set; }
        public QueryDescriptorClauseGroup() : this(LogicalOperators.And) { }
        public QueryDescriptorClauseGroup(LogicalOperators logicalOperator)
            : this(logicalOperator, null) { }

        /// <summary>
        /// Used only when Parent is null, so for a nested group this field is ignored in favour of
        /// the root's query.
        /// </summary>
        [DataMember]
        private QueryDescriptor parentQuery;
        public QueryDescriptorClauseGroup(LogicalOperators logicalOperator, QueryDescriptor parentQuery)
        {
            this.logicalOperator = logicalOperator;
            this.children = new QueryDescriptorClauseList(this);
            this.parentQuery = parentQuery;
        }


        public QueryDescriptor ParentQuery
        {
            // Walks up the Parent chain recursively, so every group in a tree resolves to the
            // root's stored query. The setter writes the local field, which the getter ignores
            // while Parent is set.
            get { return Parent != null ? Parent.ParentQuery : this.parentQuery; }
            set { this.parentQuery = value; }
        }

        public LogicalOperators LogicalOperator
        {
            get { return this.logicalOperator; }
            set { this.logicalOperator = value; }
        }


        public IList<IQueryDescriptorClause> Children
        {
            get { return this.children; }
        }

        public FilterType FilterType
        { get; set; }

        public bool Save
        {
            // Policy clauses are left out of persistence: ToXml returns null for them, and LINQ to
            // XML ignores a null added child, so they disappear from the saved tree.
            get
            {
                if (FilterType == FilterType.Policy)
                    return false;
                else
                    return true;
            }
        }

        public QueryDescriptorClauseGroup AddGroup(LogicalOperators parLogicalOperator)
        {
            // The new group has no query of its own; it gets one through Parent, which the list's
            // Add sets after appending it.
            QueryDescriptorClauseGroup qdcg = new QueryDescriptorClauseGroup(parLogicalOperator);
            this.Children.Add(qdcg);
            return qdcg;
        }

        public QueryDescriptorClauseElement AddCompareToField(QueryDescriptorNode leftNode,
                                                            CompareOperators compareOperator,
                                                            QueryDescriptorNode rigthNode)
        {
            // Single-operand operators are rejected, and two-operand range operators cannot take
            // one node; Null/NotNull ignore rigthNode and build a null check instead.
            if (compareOperator == CompareOperators.IsTrue || compareOperator == CompareOperators.IsFalse)
                throw new NotImplementedException(string.Format("CompareToField non implementato per l'operatore '{0}': avendo un unico parametro utilizzare Equals/NotEquals.",compareOperator));
            if(compareOperator== CompareOperators.Between || compareOperator== CompareOperators.NotBetween)
                throw new NotSupportedException(string.Format("CompareToField non supportato per l'operatore '{0}' perchè necessita di due parametri.",compareOperator));
            
            if (compareOperator == CompareOperators.Null || compareOperator == CompareOperators.NotNull)
                return AddIsNull(leftNode, compareOperator);

            QueryDescriptorClauseElement qdce = new QueryDescriptorClauseElement(leftNode, compareOperator, rigthNode);
            this.Children.Add(qdce);
            return qdce;
        }        

        public QueryDescriptorClauseElement AddCompareToValue(QueryDescriptorNode leftNode,
                                                            CompareOperators compareOperator, object rigthValue)
        {
            if (compareOperator == CompareOperators.Null || compareOperator == CompareOperators.NotNull)
            {
                if (rigthValue != null)
                    throw new ArgumentException("rigthValue deve essere null con gli operatori NULL", "rigthValue");
                return AddIsNull(leftNode, compareOperator);
            }
            // The value is typed with the left node's FieldType and flagged as not a parameter, so
            // one literal compares against one column.
            QueryDescriptorClauseElement qdce = new QueryDescriptorClauseElement(leftNode, compareOperator, new QueryDescriptorWhereElementValue(leftNode.FieldType, false, rigthValue));
            this.Children.Add(qdce);
            return qdce;
        }

        public QueryDescriptorClauseElement AddCompareToParameter(QueryDescriptorNode leftNode,
                                    CompareOperators compareOperator, IQueryDescriptorParameter paramName)
        {
            // The null operators are checked before the parameter, so a null paramName is accepted
            // with Null/NotNull and ignored.
            if (compareOperator == CompareOperators.Null || compareOperator == CompareOperators.NotNull)
                return AddIsNull(leftNode, compareOperator);

            if (paramName == null || string.IsNullOrEmpty(paramName.Id))
                throw new ArgumentNullException("paramName");


            QueryDescriptorClauseElement qdce = new QueryDescriptorClauseElement(leftNode, compareOperator, new QueryDescriptorWhereElementValue(leftNode.FieldType, true, paramName));
            this.Children.Add(qdce);
            return qdce;
         }

        public QueryDescriptorClauseElement AddCompareToNull(QueryDescriptorNode leftNode, bool isNull=true)
        {
            var comparetor = isNull ? CompareOperators.Null : CompareOperators.NotNull;
            return AddIsNull(leftNode, comparetor);
        }

        private QueryDescriptorClauseElement AddIsNull(QueryDescriptorNode leftNode, CompareOperators nullOrNotNull)
        {
            // Null checks carry no right element, which ToXml writes as a clause without a
            // RigthElement when the type is None.
            QueryDescriptorClauseElement qdce = new QueryDescriptorClauseElement(leftNode, nullOrNotNull, null);
            this.Children.Add(qdce);
            return qdce;

        }

        public int IndexOf(QueryDescriptorClauseElement clause)
        {
            // The returned position is 1-based over the flattened leaf elements, counted
            // depth-first with groups skipped. For children [A, group[B, C], D], IndexOf(C) counts
            // A=1, B=2, C=3 and returns 3; a missing clause returns -1.
            var index = 0;
            if (InternalIndexOf(clause, ref index))
            {
                return index;
            }
            return -1;
        }
        /// <summary>
        /// The counter is shared by reference across the recursion so positions continue through
        /// nested groups; a group that does not contain the clause still adds its leaves to the
        /// count.
        /// </summary>
        private bool InternalIndexOf(QueryDescriptorClauseElement clause, ref int index)
        {
            foreach (var item in this.Children)
            {
                var cg = item as QueryDescriptorClauseGroup;
                if (cg != null)
                {
                    if (!cg.InternalIndexOf(clause, ref index))
                        continue;
                    else
                        return true;
                }
                else
                {
                    index++;
                    if (item == clause)
                        return true;
                }
            }

            return false;
        }

        public static IQueryDescriptorClause FromXml(XElement xmlData, IQueryNodeManager manager)
        {
            // A missing element yields an empty And group rather than null, so callers always get
            // a clause back.
            if (xmlData == null)
                return new QueryDescriptorClauseGroup();

            if (xmlData.Name == "ClauseGroup")
            {
                // The manager is cast to QueryDescriptor and stored on every group read here;
                // children are added through the list, so their nodes are registered as they are
                // attached.
                QueryDescriptorClauseGroup retVal = new QueryDescriptorClauseGroup(xmlData.GetEnumAttribute<LogicalOperators>("LogicalOperator"),
                                                                                (QueryDescriptor)manager)
                {
                    FilterType = xmlData.GetEnumAttribute<FilterType>("FilterType")
                };

               
                foreach (XElement el in xmlData.Elements())
                    retVal.Children.Add(FromXml(el, manager));
                return retVal;
            }
            else
            {
                // Any element not named ClauseGroup is read as a leaf; the left node is resolved
                // by alias through the manager.
                QueryDescriptorClauseElement retVal = new QueryDescriptorClauseElement(
                          manager.GetNode(xmlData.GetAttribute("LeftNodeAlias")),
                          xmlData.GetEnumAttribute<CompareOperators>("CompareOperator"),
                          null)
                {
                    FilterType=xmlData.GetEnumAttribute<FilterType>("FilterType")
                };

                var rigthElement = xmlData.Element("RigthElement");
                if (rigthElement != null)
                {
                    string type = rigthElement.GetAttribute("ElementType");
                    // ElementType holds the full type name written by ToXml and picks the shape of
                    // the right side: a node reference by alias, or a typed value list.
                    if (type == typeof(QueryDescriptorNode).FullName)
                    {
                        retVal.RigthElement = manager.GetNode(rigthElement.GetAttribute("Alias"));
                    }
                    else if (type == typeof(QueryDescriptorWhereElementValue).FullName)
                    {
                        Type fieldsType = rigthElement.GetTypeAttribute("Type");
                        retVal.RigthElement = new QueryDescriptorWhereElementValue(fieldsType,
                                                                    rigthElement.GetAttribute<bool>("IsParameter"));

                        var vals = rigthElement.Element("Values");
                        if (vals != null)
                        {
                         var el=(QueryDescriptorWhereElementValue)retVal.RigthElement;
                            // Each Value element either wraps a serialized parameter, which is
                            // rebuilt through its own FromXml, or holds a literal converted to the
                            // declared field type.
                            foreach (var val in vals.Elements("Value"))
                            {
                                var v = val.Element(typeof(QueryDescriptorParameter).Name);
                                if (v != null)
                                {
                                    var qdp = new QueryDescriptorParameter();
                                    qdp.FromXml(v);
                                    el.Values.Add(qdp);
                                }
                                else
                                    el.Values.Add(val.GetValue(fieldsType));
                            }
                        }
                    }
                }

                return retVal;
            }
        }

        public static XElement ToXml(IQueryDescriptorClause value)
        {
            // Unsaved clauses and empty groups yield null, which the parent's XElement.Add skips,
            // so an empty or Policy-only tree serializes to nothing.
            if (!value.Save) return null;
            XElement xml = null;

            if (value is QueryDescriptorClauseGroup)
            {
                if (value.Children.Any())
                {
                    xml = new XElement("ClauseGroup");
                    var retVal = value as QueryDescriptorClauseGroup;
                    xml.SetAttribute("LogicalOperator", retVal.LogicalOperator);
                    xml.SetAttribute("FilterType", retVal.FilterType);
                    foreach (IQueryDescriptorClause item in value.Children)
                        xml.Add(QueryDescriptorClauseGroup.ToXml(item));
                }
                return xml;

            }

            // Anything that is not a group is cast to the element type, so another
            // IQueryDescriptorClause implementation fails here.
            xml = new XElement("ClauseElement");
            var clauseElement = (QueryDescriptorClauseElement)value;
            xml.SetAttribute("FilterType", clauseElement.FilterType);
            xml.SetAttribute("LeftNodeAlias", clauseElement.LeftNode.Alias);
            xml.SetAttribute("CompareOperator", clauseElement.CompareOperator);

            var rigthElement = new XElement("RigthElement");
            // CompareToField writes only the right node's alias; FromXml looks that alias up again
            // through the manager.
            if (clauseElement.ClauseType == QueryDescriptorElementTypes.CompareToField)
            {
                rigthElement.SetAttribute("ElementType", typeof(QueryDescriptorNode));
                rigthElement.SetAttribute("Alias", ((QueryDescriptorNode)clauseElement.RigthElement).Alias);
                xml.Add(rigthElement);
            }
            else if (clauseElement.ClauseType == QueryDescriptorElementTypes.CompareToValue || clauseElement.ClauseType == QueryDescriptorElementTypes.CompareToParameter)
            {
                rigthElement.SetAttribute("ElementType", typeof(QueryDescriptorWhereElementValue));
                rigthElement.SetAttribute("IsParameter", ((QueryDescriptorWhereElementValue)clauseElement.RigthElement).IsParameter);
                rigthElement.SetAttribute("Type", ((QueryDescriptorWhereElementValue)clauseElement.RigthElement).Type);


                var vals = new XElement("Values");
                foreach (var val in ((QueryDescriptorWhereElementValue)clauseElement.RigthElement).Values)
                {
                    // Values implementing the project's IXmlSerializable are nested as their own
                    // XML, which FromXml detects as a parameter element; other values become the
                    // text content of Value.
                    var valSave = val as System.Xml.Linq.IXmlSerializable;
                    if (valSave != null)
                        vals.Add(new XElement("Value", valSave.ToXml()));
                    else
                        vals.Add(new XElement("Value", val));
                }
                rigthElement.Add(vals);

                xml.Add(rigthElement);
            }
            else if (clauseElement.ClauseType != QueryDescriptorElementTypes.None)
                throw new NotImplementedException();

            return xml;
        }



        /// <summary>
        /// Yields the leaf elements depth-first in child order, flattening nested groups in the
        /// same order InternalIndexOf counts them.
        /// </summary>
        public IEnumerator<QueryDescriptorClauseElement> GetEnumerator()
        {
            foreach (IQueryDescriptorClause item in this.Children)
            {
                var clauseGroup = item as QueryDescriptorClauseGroup;
                if (clauseGroup != null)
                {
                    foreach (QueryDescriptorClauseElement innerClause in clauseGroup)
                        yield return innerClause;
                }
                else
                    yield return (QueryDescriptorClauseElement)item;
            }
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        /// <summary>
        /// Goes through the list's single-argument Remove, so only this group's direct children are
        /// searched and the nodes stay registered with the query.
        /// </summary>
        public bool Remove(QueryDescriptorClauseElement item)
        {
            return Children.Remove(item);
        }
    }



    /// <summary>
    /// IsReference makes the data contract serializer keep object identity for the list, whose
    /// parent field points back to the owning group.
    /// </summary>
    [DataContract(IsReference = true)]
    public class QueryDescriptorClauseList : IList<IQueryDescriptorClause>
    {
        [DataMember]
        private List<IQueryDescriptorClause> data;

        [DataMember]
        private QueryDescriptorClauseGroup parent;

        public QueryDescriptorClauseList(QueryDescriptorClauseGroup parent)
        {
            data = new List<IQueryDescriptorClause>();
            this.parent = parent;
        }

        /// <summary>
        /// Registers the left node, and the right side when it is a node, with the root query;
        /// groups are walked recursively so every nested leaf is registered. The owning group must
        /// resolve a ParentQuery for any element to be added.
        /// </summary>
        private void AddElement(IQueryDescriptorClause item)
        {
            QueryDescriptorClauseElement i = item as QueryDescriptorClauseElement;
            if (i != null)
            {
                parent.ParentQuery.AddElement(i.LeftNode);
                QueryDescriptorNode node = i.RigthElement as QueryDescriptorNode;
                if (node != null)
                    parent.ParentQuery.AddElement(node);
                return;
            }

            var g = item as QueryDescriptorClauseGroup;
            if (g == null)
                return;
            foreach (var inner in g.Children)
            {
                AddElement(inner);
            }

        }
        /// <summary>
        /// Mirror of AddElement: unregisters the same nodes, recursing through groups.
        /// </summary>
        private void RemoveElement(IQueryDescriptorClause item)
        {
            QueryDescriptorClauseElement i = item as QueryDescriptorClauseElement;
            if (i != null)
            {
                parent.ParentQuery.RemoveElement(i.LeftNode);
                QueryDescriptorNode node = i.RigthElement as QueryDescriptorNode;
                if (node != null)
                    parent.ParentQuery.RemoveElement(node);
                return;
            }


            var g = item as QueryDescriptorClauseGroup;
            if (g == null)
                return;
            foreach (var inner in g.Children)
            {
                RemoveElement(inner);
            }

        }

        public int IndexOf(IQueryDescriptorClause item)
        {
            return data.IndexOf(item);
        }

        public void Insert(int index, IQueryDescriptorClause item)
        {
            // The item is stored before registration; for a group, Parent is set afterwards, but
            // its recursion uses this list's parent, so registration still reaches the root query.
            data.Insert(index, item);
            AddElement(item);
            if (item is QueryDescriptorClauseGroup)
                ((QueryDescriptorClauseGroup)item).Parent = this.parent;
        }

        public void RemoveAt(int index)
        {
            // Only an element is unregistered here; a group at that index is cast to null, and
            // RemoveElement returns without doing anything.
            var tmp = data[index] as QueryDescriptorClauseElement;
            data.RemoveAt(index);
            RemoveElement(tmp);
        }

        public IQueryDescriptorClause this[int index]
        {
            get { return data[index]; }
            set
            {
                // The old clause's nodes are unregistered before the new one is stored and
                // registered.
                RemoveElement(data[index]);
                data[index] = value;
                AddElement(value);
                if (value is QueryDescriptorClauseGroup)
                    ((QueryDescriptorClauseGroup)value).Parent = this.parent;
            }
        }

        public void Add(IQueryDescriptorClause item)
        {
            data.Add(item);
            AddElement(item);
            if (item is QueryDescriptorClauseGroup)
                ((QueryDescriptorClauseGroup)item).Parent = this.parent;
        }

        public void Clear()
        {
            // Each child is unregistered before the backing list is emptied.
            foreach (var item in data)
                RemoveElement(item);
            data.Clear();
        }

        public bool Contains(IQueryDescriptorClause item)
        {
            return data.Contains(item);
        }

        public void CopyTo(IQueryDescriptorClause[] array, int arrayIndex)
        {
            data.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return data.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(IQueryDescriptorClause item)
        {
            // The interface Remove leaves nodes registered with the query; pass removeFromRoot
            // true to unregister them.
            return Remove(item, false);
        }

        public bool Remove(IQueryDescriptorClause item, bool removeFromRoot)
        {
            var ret = data.Remove(item);
            // Unregistering happens only when the item was actually present, so removing a missing
            // clause changes nothing.
            if (ret && removeFromRoot)
                RemoveElement(item);
            return ret;
        }

        public IEnumerator<IQueryDescriptorClause> GetEnumerator()
        {
            return data.GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return data.GetEnumerator();
        }
    }
}
