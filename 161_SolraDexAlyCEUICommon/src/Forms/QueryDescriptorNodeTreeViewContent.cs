/*
 * Adapts a QueryDescriptorNode to a tree view. Each node's children are built on demand from the
 * relations of its entity descriptor, with child nodes loaded through the metadata inspector when
 * needed. The tree shows only relation nodes, each labelled by property and entity name, and edits
 * to it are ignored.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    internal class QueryDescriptorNodeTreeViewContent : ITreeViewContent
    {
        protected readonly static ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

        private readonly QueryDescriptorNode _node;

        public QueryDescriptorNodeTreeViewContent(QueryDescriptorNode node)
        {
            if (node == null)
                throw new ArgumentNullException("node");

            _node = node;
        }

        public QueryDescriptorNode Node
        {
            get { return _node; }
        }

        public IList<ITreeViewContent> Children
        {
            get
            {
                IList<ITreeViewContent> childs = new List<ITreeViewContent>();
                // If the node has no children yet, they are loaded from metadata once before the
                // relations are matched.
                bool childsIsNotNull = _node.Childs.Any();

                if (childsIsNotNull == false)
                {
                    // caricare i child dal metadata
                    FrameworkServices.MetadataInspector.PopulateChilds(_node);
                }

                var desc = _node.EntityDescriptor;
                // Internal relations come before external ones. Each is matched to a child by its
                // principal navigation property name, and the list is rebuilt on every read.
                IEnumerable<SolraDex.AlyCE.MetaData.Descriptors.IRelationDescriptor> relations = desc.InternalRelations.Concat(desc.ExternalRelations);
                foreach (var rel in relations)
                {
                    // This throws only when the node is an extension and has at least one
                    // relation. With no relations the loop never runs and an empty list comes
                    // back.
                    if (_node.IsExtension)
                        throw new ArgumentOutOfRangeException("node", "node.IsExtension");

                    string propertyName = rel.PrincipalNavigationPropertyName;
                    var relatedNode = _node.Childs.Find(propertyName);
                    // A missing child triggers one more metadata load. If the child is still
                    // absent, the relation is logged as a warning and skipped.
                    if (relatedNode == null)
                    {
                        // ultimo tentativo
                        FrameworkServices.MetadataInspector.PopulateChilds(_node);
                        relatedNode = _node.Childs.Find(propertyName);
                        
                        if (relatedNode == null)
                        {
                            if (Logger.IsWarnEnabled())
                            {
                                Logger.Warn("Relation Node '{0}' not find in parent node '{1}'", propertyName, _node);
                            }
                            continue;
                        }
                    }

                    childs.Add(new QueryDescriptorNodeTreeViewContent(relatedNode));
                }

                return childs;
            }
        }

        public object GetPropertyValue(string propertyName)
        {
            // The requested property is ignored: a node with property Customer and entity Person
            // shows Customer-Person.
            return String.Format("{0}-{1}", _node.PropertyName, _node.EntityName);
        }

        public bool IsGrouping()
        {
            // Reads Children twice, and each read rebuilds the list and may call the metadata
            // inspector.
            return Children != null && Children.Any();
        }

        /// <summary>
        /// Left empty, so values set from the tree are discarded.
        /// </summary>
        public void SetPropertyValue(string propertyName, object value)
        {
        }
    }
}
