/*
 * Describes a query as a tree of QueryDescriptorNode under Root, plus a select list and a clause
 * group that refer to nodes by alias, parameters, paging, descriptions, and either custom SQL or
 * in-memory rows. AddElement and RemoveElement grow and shrink the node tree, and IsUsed keeps
 * nodes that the select list or clauses still reference. Assigning Root or QueryDataType pushes
 * the data type into the root node through SetRoot. ToXml and FromXml carry the serialized state,
 * and Copy, Clone and the WCF_Data member all go through that XML round trip.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml.Linq;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common;
using System.Text;
using SolraDex.AlyCE.Query.Descriptor;

namespace SolraDex.AlyCE.Query
{
    [DataContract]
    public class QueryDescriptor : IQueryDescriptor, IQueryDescriptorCustom, IQueryNodeManager, IFilterPolicy, IXmlSerializable, ICloneable
    {

        /// <summary>
        /// In-memory rows, set only through Data, which also switches QueryDataType to
        /// DataInMemory. ToXml never writes them, so a Copy does not have them.
        /// </summary>
        private IEnumerable<IGetPropertyValue> _data;

        private QueryDescriptorNode _root;
        private QueryDataType _queryDataType;
        private QueryDescriptorClauseGroup _clauseRoot;
        private StringBuilder _sqlSelect;
        /// <summary>
        /// Extender ids. ToXml writes one child element per Guid, and an empty array still produces
        /// an empty container element.
        /// </summary>
        private Guid[] _extenders;
        /// <summary>
        /// Created on the first read of PoliciesToIgnore, so callers never see null.
        /// </summary>
        private IList<string> _policiesToIgnore;

        public Guid Id { get; set; }

        public QueryDescriptions Descriptions { get; set; }

        public bool Distinct { get; set; }

        public bool WithHiddenKey { get; set; }

        public int PageNumber { get; set; }
        public int PageSize { get; set; }
        public string UserData { get; set; }

        public QueryDescriptorSelectList SelectList { get; private set; }

        /// <summary>
        /// ClauseRoot is set through its property so that the new group's ParentQuery points back
        /// at this descriptor.
        /// </summary>
        public QueryDescriptor()
        {
            PageSize = 0;
            Distinct = false;
            WithHiddenKey = false;
            SelectList = new QueryDescriptorSelectList(this);
            ClauseRoot = new QueryDescriptorClauseGroup();
            Descriptions = new QueryDescriptions();
            Parameters = new QueryDescriptorParams();
        }

        /// <summary>
        /// Assigning a node also stamps it with the current QueryDataType and, for custom queries,
        /// marks it Custom.
        /// </summary>
        public QueryDescriptorNode Root
        {
            get { return _root; }
            set
            {
                _root = value;
                SetRoot();
            }
        }

        /// <summary>
        /// Changing the type re-stamps the current Root. A root already marked Custom is not reset
        /// when the type stops being custom.
        /// </summary>
        public QueryDataType QueryDataType
        {
            get { return _queryDataType; }
            set
            {
                _queryDataType = value;
                SetRoot();
            }
        }

        /// <summary>
        /// A null group is accepted and left unlinked; any other group gets its ParentQuery set to
        /// this descriptor.
        /// </summary>
        public QueryDescriptorClauseGroup ClauseRoot
        {
            get { return _clauseRoot; }
            set
            {
                _clauseRoot = value;
                if (_clauseRoot != null)
                    _clauseRoot.ParentQuery = this;
            }
        }

        public QueryDescriptorParams Parameters { get; set; }

        /// <summary>
        /// Throws ArgumentException for in-memory descriptors. A descriptor with no type yet
        /// becomes SqlCustomWithAlias, while SqlCustomWithColumnName is kept. In either case the
        /// root, if present, turns Custom before the text is stored.
        /// </summary>
        public StringBuilder SqlSelect
        {
            get { return _sqlSelect; }
            set
            {
                if (QueryDataType == Query.QueryDataType.DataInMemory)
                    throw new ArgumentException("Tipo dati queryDescriptor errato");

                if (QueryDataType == Query.QueryDataType.None)
                    QueryDataType = Query.QueryDataType.SqlCustomWithAlias;

                if (Root != null)
                    Root.Type = QueryDescriptorNodeType.Custom;
                _sqlSelect = value;
            }
        }


        public Guid[] Extenders
        {
            get
            {
                return _extenders;
            }
            set
            {
                _extenders = value;
            }
        }

        /// <summary>
        /// Data and SqlSelect exclude each other. Setting Data on a custom query throws, and once
        /// Data has set DataInMemory, setting SqlSelect throws.
        /// </summary>
        public IEnumerable<IGetPropertyValue> Data
        {
            get { return _data; }
            set
            {
                if (IsCustomQuery)
                    throw new ArgumentException("non puoi utilizzare i dati in memoria con la queryCustom");

                QueryDataType = Query.QueryDataType.DataInMemory;
                _data = value;
            }
        }

        /// <summary>
        /// True only for the two SqlCustom data types, and ToXml writes SqlSelect only in that
        /// case.
        /// </summary>
        public bool IsCustomQuery
        {
            get { return (QueryDataType == Query.QueryDataType.SqlCustomWithAlias || QueryDataType == Query.QueryDataType.SqlCustomWithColumnName); }
        }

        /// <summary>
        /// Reachable only through an IQueryDescriptorCustom cast. ToXml stores it as CDATA when it
        /// is not empty.
        /// </summary>
        string IQueryDescriptorCustom.RootSqlTable { get; set; }

        /// <summary>
        /// Ricerco un nodo nell'albero partendo dall'alias
        /// </summary>
        private QueryDescriptorNode FindNode(string nodeAlias)
        {
            // Searches Root's tree in pre-order and returns the first node whose Alias equals the
            // given one with string ==. Returns null when there is no Root or no match.
            if (Root == null)
                return null;
            return FindNodeRic(nodeAlias, Root);
        }

        /// <summary>
        /// Checks this node first, then each child subtree in order, stopping at the first hit. A
        /// node with no children yields null.
        /// </summary>
        private QueryDescriptorNode FindNodeRic(string nodeAlias, QueryDescriptorNode root)
        {
            if (root.Alias == nodeAlias)
                return root;

            QueryDescriptorNode el = null;
            foreach (var node in root.Childs)
            {
                el = FindNodeRic(nodeAlias, node);
                if (el != null)
                    break;
            }
            return el;
        }

        /// <summary>
        /// Clears ordering on every select element that has an order type or a non-zero priority,
        /// which leaves SortedNodes empty.
        /// </summary>
        public void SortClear()
        {
            foreach (QueryDescriptorSelectElement sel in SelectList.Where(s => s.OrderType != OrderTypes.None || s.OrderPriority != 0))
                sel.SetOrder(OrderTypes.None, 0);
        }

        /// <summary>
        /// Aggiunge l'elemento ed eventuali parent al descriptor
        /// Root conterrà la propria instance
        /// </summary>
        public QueryDescriptorNode AddElement(QueryDescriptorNode element)
        {
            // ricerca del nodo all'interno della struttura
            QueryDescriptorNode existing = FindNode(element.Alias);
            // If a node with the same alias is already in the tree, that node is returned as is
            // and the argument is not copied, so callers must use the returned node.
            if (existing != null)
                return existing;

            // ricerca di tutti i parent
            QueryDescriptorNode parentNode = null;
            // Missing ancestors are added first by recursing on the argument's own Parent chain
            // until it reaches an ancestor already in the tree, or a root. For example, adding
            // property P whose parent E is absent and whose grandparent R is Root adds a copy of E
            // under R, then a copy of P under that copy.
            if (element.Parent != null)
            {
                existing = FindNode(element.Parent.Alias);
                if (existing != null)
                    parentNode = existing;
                else // se non è stato aggiunto inserisce il parent
                    parentNode = AddElement(element.Parent);
            }

            // creo una copia dell'elemento
            QueryDescriptorNode childElement = element.Copy();

            // se è stato aggiunto il parent, aggiungo il figlio al parent
            if (parentNode != null)
                parentNode.Childs.Add(childElement);

            // se era una root aggiorno la root del descriptor
            if (childElement.IsRoot)
                Root = childElement;

            // The tree holds the copy, not the argument. Childs.Add sets the copy's Parent, so
            // only a copy left without a parent took over Root above.
            return childElement;

        }
        /// <summary>
        /// Does nothing for null or for a node that IsUsed reports as in use. Otherwise a non-root
        /// node is taken out of its parent's Childs, which through ChildsList.Remove also clears
        /// its Parent, and a root node empties the tree by setting Root to null.
        /// </summary>
        public void RemoveElement(QueryDescriptorNode element)
        {
            // non c'è il nodo da rimuovere
            if (element == null)
                return;

            // se esiste una select o un where interrompo la ricorsione
            if (IsUsed(element))
                return;

            if (!element.IsRoot)
            {
                // rimuovo me dal parent
                element.Parent.Childs.Remove(element);
                // richiamo ricorsivamente il metodo sul parent
                RemoveElement(element.Parent);
            }
            else
            {
                Root = null;
            }
        }

        /// <summary>
        /// A Property node counts as used when a select element or a clause refers to its alias.
        /// Any other node counts as used while it still has children; for example, an entity node
        /// with an empty Childs is unused.
        /// </summary>
        public bool IsUsed(QueryDescriptorNode element)
        {
            if (element == null)
                return false;
            if (element.Type == QueryDescriptorNodeType.Property)
            {
                if (SelectList.Any(el => el.Node.Alias.Equals(element.Alias)))
                    return true;
                return IsUsedWhereClause(element);
            }
            return (element.Childs.Count > 0);
        }

        /// <summary>
        /// Matches a clause by its left node's alias. For CompareToField clauses it also matches
        /// the right element taken as a node, so a field compared against also keeps its node.
        /// </summary>
        private bool IsUsedWhereClause(QueryDescriptorNode element)
        {
            foreach (QueryDescriptorClauseElement clause in ClauseRoot)
            {
                if (clause.LeftNode.Alias.Equals(element.Alias))
                    return true;
                //clausole custom
                if (clause.ClauseType == QueryDescriptorElementTypes.CompareToField &&
                    clause.RigthElement != null && ((QueryDescriptorNode)clause.RigthElement).Alias.Equals(element.Alias))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the XML text of ToXml, so it reflects every serialized member.
        /// </summary>
        public override string ToString()
        {
            return ToXml().ToString();
        }

        /// <summary>
        /// Deep copy by XML round trip, with the same limits as Copy.
        /// </summary>
        public object Clone()
        {
            return Copy();
        }

        #region metodi XML

        /// <summary>
        /// Attributes are always written, but PageNumber only when it is set, so a descriptor on the
        /// first page keeps its stored form; optional sections are written only when they hold data,
        /// and FromXml treats a missing section or PageNumber as empty.
        /// </summary>
        public XElement ToXml()
        {
            var qdXml = new XElement("QueryDescriptor");

            // id attribute
            qdXml.SetAttribute("Id", this.Id);
            qdXml.SetAttribute("QueryDataType", QueryDataType);
            qdXml.SetAttribute("WithHiddenKey", WithHiddenKey);
            qdXml.SetAttribute("Distinct", Distinct);
            qdXml.SetAttribute("PageSize", PageSize);
            if (PageNumber != 0)
                qdXml.SetAttribute("PageNumber", PageNumber);

            // user data
            if (!String.IsNullOrEmpty(UserData))
            {
                var usserDataXml = new XElement("UserData");
                usserDataXml.Add(new XCData(UserData));
                qdXml.Add(usserDataXml);
            }

            // roosqltable
            var roosqltable = ((IQueryDescriptorCustom)this).RootSqlTable;
            if (!String.IsNullOrEmpty(roosqltable))
            {
                var rootSqlTableXml = new XElement("RootSqlTable");
                rootSqlTableXml.Add(new XCData(roosqltable));
                qdXml.Add(rootSqlTableXml);
            }

            // A null Extenders writes nothing, so FromXml on a new instance leaves Extenders null.
            if (this.Extenders != null)
            {
                XElement extenders = new XElement("QueryDescriptorExtenders");
                foreach (var item in this.Extenders)
                {
                    XElement extender = new XElement("QueryDescriptorExtender");
                    extender.Value = item.ToString();
                    extenders.Add(extender);
                }

                qdXml.Add(extenders);
            }

            //sql custom
            var sqlSelect = ((IQueryDescriptorCustom)this).SqlSelect;
            // Custom SQL text is kept only for custom query types; text present under any other
            // type is not written.
            if (IsCustomQuery && sqlSelect != null)
            {
                var sqlSelectXml = new XElement("SqlSelect");
                sqlSelectXml.Value = sqlSelect.ToString();
                qdXml.Add(sqlSelectXml);
            }

            // description
            var descriptionsXml = new XElement("Descriptions");
            foreach (var key in Descriptions.Languages)
            {
                var descriptionXml = new XElement("Text");
                descriptionXml.SetAttribute("Language", key);
                descriptionXml.SetAttribute("Text", Descriptions[key]);
                descriptionsXml.Add(descriptionXml);
            }
            // The Descriptions element is always added, even when it holds no languages.
            qdXml.Add(descriptionsXml);

            // policies
            var policies = ((IFilterPolicy)this).PoliciesToIgnore;
            // Reading PoliciesToIgnore here creates the list if needed. The element is added only
            // when at least one policy is present.
            var policiesXml = new XElement("QueryDescriptorPoliciesToIgnore");
            foreach (var policy in policies)
                policiesXml.Add(new XElement("QueryDescriptorPolicy", new XAttribute("name", policy)));

            if (policiesXml.HasElements)
                qdXml.Add(policiesXml);

            // root element
            if (this.Root != null)
                qdXml.Add(Root.ToXml());

            // parameters
            if (Parameters.Count > 0)
            {
                var elements = new XElement("Params");
                foreach (var item in Parameters)
                    elements.Add(item.ToXml());

                if (elements.HasElements)
                    qdXml.Add(elements);
            }

            // Select elements are stored by node alias rather than as nodes, so FromXml must
            // rebuild Root before it can resolve them.
            if (SelectList != null && SelectList.Count > 0)
            {
                var elements = new XElement("SelectElementsList");
                qdXml.Add(elements);

                // aggiungo tutti gli elementi della select list
                foreach (var item in SelectList)
                {
                    QueryDescriptorNode element = item.Node;
                    XElement elementXml = new XElement("QueryDescriptorSelectElement");
                    elementXml.SetAttribute("NodeAlias", element.Alias);

                    var selectAlias = element.InternalAliasSelect;
                    if (!String.IsNullOrEmpty(selectAlias))
                        elementXml.SetAttribute("Alias", selectAlias);

                    if (item.Hidden)
                        elementXml.SetAttribute("Hidden", item.Hidden);

                    // OrderPriority is written only together with an order type, and FromXml reads
                    // it only in that case.
                    if (item.OrderType != OrderTypes.None)
                    {
                        elementXml.SetAttribute("OrderType", item.OrderType);
                        elementXml.SetAttribute("OrderPriority", item.OrderPriority);
                    }

                    elements.Add(elementXml);
                }
            }

            // The clause group is omitted when it has no children.
            if (ClauseRoot != null && ClauseRoot.Children.Any())
                qdXml.Add(QueryDescriptorClauseGroup.ToXml(ClauseRoot));

            return qdXml;
        }

        /// <summary>
        /// Fills this instance from ToXml's format. Scalar values, Descriptions and SelectList are
        /// replaced. Parameters and PoliciesToIgnore are appended to, and Extenders and
        /// RootSqlTable keep their previous values when their elements are missing. Copy runs this
        /// on a new instance, so none of that leftover state appears there.
        /// </summary>
        public void FromXml(XElement xml)
        {
            string sId = xml.GetAttribute("Id");

            // A missing or empty Id throws ArgumentException, and a malformed one makes Guid.Parse
            // throw FormatException.
            if (String.IsNullOrEmpty(sId))
                throw new ArgumentException("Id attribute null", "xml");

            this.Id = Guid.Parse(sId);
            // Set through the property, so any current Root is stamped before the new one is read.
            // This also has to come before SqlSelect, whose setter checks the type.
            QueryDataType = xml.GetEnumAttribute<QueryDataType>("QueryDataType");
            WithHiddenKey = xml.GetAttribute<bool>("WithHiddenKey");
            Distinct = xml.GetAttribute<bool>("Distinct");
            PageSize = xml.GetAttribute<int>("PageSize");
            PageNumber = xml.GetAttribute<int>("PageNumber");

            var usserDataXml = xml.Element("UserData");

            if (usserDataXml != null)
                UserData = usserDataXml.Value;
            else // per la compatibilità con la versione precedente del descriptor
                UserData = xml.GetAttribute<string>("UserData");

            //root sql table per query custom
            var roosqltableXml = xml.Element("RootSqlTable");
            if (roosqltableXml != null)
                ((IQueryDescriptorCustom)this).RootSqlTable = roosqltableXml.Value;

            var extenders = xml.Element("QueryDescriptorExtenders");
            if (extenders != null)
            {
                IEnumerable<XElement> extenderList = extenders.Elements("QueryDescriptorExtender");
                Extenders = extenderList.Select<XElement, Guid>(e => Guid.Parse(e.Value)).ToArray();
            }

            // Rebuilt from scratch; a repeated Language keeps its last Text through the indexer.
            Descriptions = new QueryDescriptions();
            var descriptorsXml = xml.Element("Descriptions");
            if (descriptorsXml != null)
            {
                var list = descriptorsXml.Elements("Text");
                foreach (var itemXml in list)
                    Descriptions[itemXml.GetAttribute("Language")] = itemXml.GetAttribute("Text");
            }

            #region  policies
            var policiesXml = xml.Element("QueryDescriptorPoliciesToIgnore");
            var policies = ((IFilterPolicy)this).PoliciesToIgnore;
            // A policy element without a name attribute throws SerializationException, after the
            // earlier policies have already been added.
            if (policiesXml != null && policiesXml.HasElements)
                foreach (var element in policiesXml.Elements())
                {
                    var attribute = element.Attribute("name");
                    if (attribute == null)
                        throw new SerializationException("QueryDescriptorPolicy tag without attribute 'name'");
                    policies.Add(attribute.Value);
                }
            #endregion

            #region parameters
            var pquery = xml.Element("Params");
            if (pquery != null)
            {
                // Parameter elements are matched by the type name QueryDescriptorParameter, and
                // each one is added to the existing Parameters.
                foreach (var item in pquery.Elements(typeof(QueryDescriptorParameter).Name))
                {
                    QueryDescriptorParameter p = new QueryDescriptorParameter();
                    p.FromXml(item);
                    Parameters.Add(p);
                }
            }
            #endregion

            // purtoppo va fatto prima del select element list
            var sqlSelectXml = xml.Element("SqlSelect");
            if (sqlSelectXml != null)
                ((IQueryDescriptorCustom)this).SqlSelect = new StringBuilder(sqlSelectXml.Value);

            // The root element is named after QueryDescriptorNode. The new empty node is assigned
            // to Root, and so stamped by SetRoot, before its FromXml fills it.
            var rootXml = xml.Element(typeof(QueryDescriptorNode).Name);

            if (rootXml != null)
            {
                Root = new QueryDescriptorNode();
                Root.FromXml(rootXml);
            }

            // select list
            SelectList = new QueryDescriptorSelectList(this);
            // The select list is rebuilt after Root because each element resolves its node by
            // alias through FindNode. An alias not found in the tree passes a null node to the
            // select element.
            var selectElementsXml = xml.Element("SelectElementsList");
            if (selectElementsXml != null)
            {
                string selectName = typeof(QueryDescriptorSelectElement).Name;
                foreach (var elemXml in selectElementsXml.Elements(selectName))
                {
                    string alias = elemXml.GetAttribute("NodeAlias");
                    var node = this.FindNode(alias);
                    string selectAlias = elemXml.GetAttribute("Alias");

                    // per la compatibilità con la versione precedente del descriptor
                    if (selectAlias == alias)
                        selectAlias = String.Empty;

                    bool hidden = elemXml.GetAttribute<bool>("Hidden");
                    QueryDescriptorSelectElement elem = new QueryDescriptorSelectElement(node, selectAlias, hidden);

                    var otype = elemXml.GetEnumAttribute<OrderTypes>("OrderType");
                    if (otype != OrderTypes.None)
                    {
                        elem.OrderType = otype;
                        elem.OrderPriority = elemXml.GetAttribute<int>("OrderPriority");
                    }
                    ((QueryDescriptorBaseElementList<QueryDescriptorSelectElement>)SelectList).Add(elem);
                }
            }

            // Read last, with this descriptor passed in, and assigned through the ClauseRoot
            // setter, which links ParentQuery when the result is not null.
            ClauseRoot = (QueryDescriptorClauseGroup)QueryDescriptorClauseGroup.FromXml(xml.Element("ClauseGroup"), this);
        }
        /// <summary>
        /// Deep copy through ToXml and FromXml on a new instance, so nodes are rebuilt rather than
        /// shared. Anything ToXml skips, such as Data or SqlSelect on a non-custom type, is absent
        /// from the copy.
        /// </summary>
        public QueryDescriptor Copy()
        {
            var result = new QueryDescriptor();
            result.FromXml(this.ToXml());
            return result;
        }

        /// <summary>
        /// Exposes the whole descriptor to the data contract serializer in its ToXml form. Each get
        /// builds fresh XML, and each set runs FromXml on this instance.
        /// </summary>
        [DataMember]
        #pragma warning disable CS0612 // il tipo o il membro sono obsoleti
        #pragma warning disable CS0612 // il tipo o il membro sono obsoleti
        [Obsolete("WCF", true)]
        #pragma warning restore CS0612 // il tipo o il membro sono obsoleti
        #pragma warning restore CS0612 // il tipo o il membro sono obsoleti
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields", Justification = "Needed for serialization")]
        internal XElement WCF_Data
        {
            get { return this.ToXml(); }
            set { this.FromXml(value); }
        }
        #endregion

        #region Metodi privati

        /// <summary>
        /// Copies the data type into the root node's internal field and, for custom queries, sets
        /// the root's Type to Custom. It never sets any other Type.
        /// </summary>
        private void SetRoot()
        {
            if (_root != null)
            {
                _root._queryDescDataType = _queryDataType;
                if (IsCustomQuery)
                    Root.Type = QueryDescriptorNodeType.Custom;
            }
        }

        #endregion

        #region GetValue

        /// <summary>
        /// Returns only select elements with an order type, in ascending OrderPriority. OrderBy is
        /// stable, so equal priorities keep select-list order. The query is evaluated lazily on
        /// each enumeration.
        /// </summary>
        public IEnumerable<QueryDescriptorSelectElement> SortedNodes
        {
            get { return SelectList.Where(n => n.OrderType != OrderTypes.None).OrderBy(n => n.OrderPriority); }
        }

        /// <summary>
        /// Public alias lookup over the node tree; returns null when no node matches.
        /// </summary>
        public QueryDescriptorNode GetNode(string @alias)
        {
            return FindNode(@alias);
        }

        #endregion

        #region IFilterPolicy implementation
        public IList<string> PoliciesToIgnore
        {
            get
            {
                if (_policiesToIgnore == null)
                    _policiesToIgnore = new List<string>();

                return _policiesToIgnore;
            }
        }
        #endregion
    }
}
