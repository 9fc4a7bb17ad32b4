/*
 * Builds a query provider from a QueryDescriptor by passing each select-list element through a
 * static set of policies and mapping the allowed ones to query nodes. Per-node filter info and
 * filter info factories are kept in two dictionaries and looked up by node. A node's runtime value
 * is asked for through an event; when no handler is attached, or a handler cancels, the node's
 * default value, converted to its type, is returned. Cloning copies each node but shares the
 * remaining fields with the original. A small alias/description item type, compared by alias,
 * closes the file.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using Metadata = SolraDex.AlyCE.UI.Common.Helpers.Metadata;

namespace SolraDex.AlyCE.UI.Components
{
    [DataContract(IsReference = true)]
    public class EnhQueryProvider : IEnhQueryProvider, ICloneable, IDisposable, ICanHandleGetRuntimeValueRequest
    {
        public static EnhQueryProvider Create(string identifier, QueryDescriptor descriptor)
        {
            if (string.IsNullOrEmpty(identifier)) throw new ArgumentNullException(nameof(identifier));
            if (descriptor == null) throw new ArgumentNullException(nameof(descriptor));
            var descriptorList = descriptor.SelectList;

            var nodeList = new List<EnhQueryNode>(descriptorList.Count);
            foreach (var elem in descriptorList)
            {
                // An element is kept only when no policy rejects its node, so every policy in
                // Policies must allow it; with an empty policy list every element would be kept.
                var isAllowed = !Policies.Any(policy => !policy.IsAllowed(elem.Node));
                if (isAllowed)
                {
                    nodeList.Add(EnhQueryNodeMapper.Map(elem));
                }
            }

            // Providers built here always get StandardName, so IsStandard is true for them until
            // Name is changed; the descriptor itself is kept as DataContext.
            return new EnhQueryProvider(identifier)
            {
                Name = StandardName,
                DataContext = descriptor,
                QueryNodes = nodeList
            };
        }

        /// <summary>
        /// Chains to the parameterless constructor first so the node list and both dictionaries
        /// exist before Identifier is set.
        /// </summary>
        private EnhQueryProvider(string identifier) : this()
        {
            if (string.IsNullOrEmpty(identifier)) throw new ArgumentNullException(nameof(identifier));

            Identifier = identifier;
        }

        /// <summary>
        /// Leaves Identifier empty; the static Create path is the one that requires a non-empty
        /// identifier.
        /// </summary>
        public EnhQueryProvider()
        {
            Identifier = string.Empty;
            _queryNodes = new List<EnhQueryNode>();
            _lookupInfos = new Dictionary<EnhQueryNode, FilterInfo>();
            _lookupInfoProviders = new Dictionary<EnhQueryNode, Func<FilterInfo>>();
        }

        [DataMember]
        public string Identifier { get; private set; }

        [DataMember]
        public string Name { get; set; }

        public bool IsStandard => string.Equals(Name, StandardName);

        public object DataContext { get; private set; }

        public IList<EnhQueryNode> QueryNodes
        {
            get { return _queryNodes; }
            // Assigning null stores a new empty list instead, so reads through this property do
            // not return null after a null assignment.
            set { _queryNodes = value ?? new List<EnhQueryNode>(); }
        }

        #region Lookup info

        public void AddLookupInfo(EnhQueryNode node, FilterInfo info)
        {
            if (node == null) throw new ArgumentNullException(nameof(node));
            if (info == null) throw new ArgumentNullException(nameof(info));

            // A second info for an equal node is rejected rather than overwriting the first.
            if (_lookupInfos.ContainsKey(node)) throw new ArgumentException("FilterInfo already added for same node", nameof(node));

            _lookupInfos.Add(node, info);
        }

        public FilterInfo GetLookupInfo(EnhQueryNode node)
        {
            if (node == null) throw new ArgumentNullException(nameof(node));

            // An unknown node yields null rather than an exception.
            if (!_lookupInfos.ContainsKey(node)) return null;

            return _lookupInfos[node];
        }

        #endregion

        #region Lookup info provider

        public void AddLookupInfoProvider(EnhQueryNode node, Func<FilterInfo> provider)
        {
            if (node == null) throw new ArgumentNullException(nameof(node));
            if (provider == null) throw new ArgumentNullException(nameof(provider));

            // Same rule as for filter info: one provider per node, no replacement.
            if (_lookupInfoProviders.ContainsKey(node)) throw new ArgumentException("LookupInfoProvider already added for same node", nameof(node));

            _lookupInfoProviders.Add(node, provider);
        }

        public Func<FilterInfo> GetLookupInfoProvider(EnhQueryNode node)
        {
            if (node == null) throw new ArgumentNullException(nameof(node));

            if (!_lookupInfoProviders.ContainsKey(node)) return null;

            return _lookupInfoProviders[node];
        }

        #endregion

        /// <summary>
        /// Implemented explicitly, so subscribers must go through the interface; null handlers are
        /// ignored on add and remove.
        /// </summary>
        event EventHandler<GetRuntimeValueEventArgs> ICanHandleGetRuntimeValueRequest.GetRuntimeValueRequest
        {
            add { if (value != null) _handler += value; }
            remove { if (value != null) _handler -= value; }
        }

        public object GetRuntimeValue(EnhQueryNode node)
        {
            if (node == null) throw new ArgumentNullException(nameof(node));

            var identifier = node.Alias;
            // Nodes are matched by Alias, not by reference; SingleOrDefault throws if two nodes in
            // QueryNodes share that alias.
            var current = QueryNodes.SingleOrDefault(n => string.Equals(n.Alias, identifier));
            if (current == null)
            {
                var message = $"Node '{identifier}'not found in QueryNodes";
                throw new ArgumentException(message, nameof(node));
            }

            GetRuntimeValueEventArgs e;
            // With no subscriber the args are created already cancelled, which forces the
            // default-value path below.
            if (_handler != null)
            {
                e = new GetRuntimeValueEventArgs(identifier);
                _handler(this, e);
            }
            else e = new GetRuntimeValueEventArgs(identifier) { Cancel = true };

            // A handler cancels to fall back to the node's DefaultValue converted to its Type;
            // otherwise its Result is returned as set, null included.
            if (e.Cancel) return Metadata.ToActualType(current.DefaultValue, current.Type);
            return e.Result;
        }

        public object Clone()
        {
            var queryNodes = new List<EnhQueryNode>(QueryNodes.Count);
            foreach (var node in QueryNodes)
            {
                var clone = (EnhQueryNode) node.Clone();
                queryNodes.Add(clone);
            }

            // MemberwiseClone copies Identifier, Name, DataContext, the two lookup dictionaries
            // and the handler by reference; only the node list is then replaced with the cloned
            // nodes.
            var clonedProvider = (EnhQueryProvider)MemberwiseClone();
            clonedProvider.QueryNodes = queryNodes;

            return clonedProvider;
        }

        public override string ToString()
        {
            return $"Identifier: {Identifier}";
        }

        protected bool Equals(EnhQueryProvider other)
        {
            if (!string.Equals(Identifier, other.Identifier)) return false;
            // Reference-equal lists are taken as equal without comparing elements; otherwise nodes
            // must match element by element in the same order.
            if (QueryNodes.Equals(other.QueryNodes)) return true;

            if (!QueryNodes.SequenceEqual(other.QueryNodes)) return false;

            return true;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((EnhQueryProvider)obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // Combines the identifier hash, multiplied by 397, with the hash of the node list
                // object itself; unchecked lets the multiplication wrap on overflow.
                return (Identifier.GetHashCode()*397) ^ QueryNodes.GetHashCode();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Disposal only detaches the runtime value subscribers; nodes and lookup data are
                // left as they are.
                Common.Helpers.UI.ClearEventHandlers(ref _handler);
            }
        }

        private static readonly IList<IEnhQueryPolicy> Policies;
        private const string StandardName = "Standard";
        [DataMember]
        private IList<EnhQueryNode> _queryNodes;
        [DataMember]
        private readonly IDictionary<EnhQueryNode, FilterInfo> _lookupInfos;
        [DataMember]
        private readonly IDictionary<EnhQueryNode, Func<FilterInfo>> _lookupInfoProviders;
        private EventHandler<GetRuntimeValueEventArgs> _handler;

        /// <summary>
        /// Runs once per type before first use, so every provider built by Create is filtered by
        /// the same policy list.
        /// </summary>
        static EnhQueryProvider()
        {
            Policies = new List<IEnhQueryPolicy>();

            Policies.Add(new AziendaCorrentePolicy());
        }
    }

    internal class EnhQueryItem
    {
        internal EnhQueryItem(string alias, string description) : this(alias)
        {
            Description = description;
        }

        internal EnhQueryItem(string alias)
        {
            Alias = alias;
        }

        public string Alias { get; private set; }

        public string Description { get; private set; }

        /// <summary>
        /// Two items are equal when their aliases match; Description is ignored.
        /// </summary>
        protected bool Equals(EnhQueryItem other)
        {
            return string.Equals(Alias, other.Alias);
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((EnhQueryItem)obj);
        }

        public override int GetHashCode()
        {
            // A null alias hashes to 0, consistent with two null-alias items comparing equal.
            return Alias != null ? Alias.GetHashCode() : 0;
        }

        public override string ToString()
        {
            return $"Alias: {Alias}, Description: {Description}";
        }
    }
}
