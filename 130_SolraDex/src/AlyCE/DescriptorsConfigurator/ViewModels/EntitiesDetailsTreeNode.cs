/*
 * Holds one node of a tree. Each node has an integer ID, the ParentID of the node above it, a
 * display Name and an untyped Property payload. The constructor sets all four, and they stay
 * writable afterwards. The nested TreeNodeType enum names four node kinds, but no member of this
 * class stores or reads a TreeNodeType value.
 */
using System.Windows;
using SolraDex.AlyCE.Components;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Protocol.Extensions;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.Tools.Containers;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Presentation.ViewTemplates;
using SolraDex.AlyCE.Tools.Controls.Views;
using SolraDex.AlyCE.Tools.Controls.Windows;
using SolraDex.AlyCE.Shared.Interfaces;
using SolraDex.AlyCE.DescriptorsConfigurator.Managers;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.DescriptorsConfigurator.Views.AuxForms;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment;
using SolraDex.AlyCE.Shared.EntityPresentation;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class EntitiesDetailsTreeNode
    {
        #region Tree node data
        public int ID { get; set; }
        /// <summary>
        /// Nothing here checks that a node with this ID exists, so linking nodes into a tree from
        /// ID/ParentID pairs is up to the caller.
        /// </summary>
        public int ParentID { get; set; }
        public string Name { get; set; }

        /// <summary>
        /// Typed as object, so readers must cast it back to whatever the caller stored, and no type
        /// check is done here.
        /// </summary>
        public object Property { get; set; }

        public EntitiesDetailsTreeNode(int id, int parentId,
                string name, object property)
        {
            ID = id;
            ParentID = parentId;
            Name = name;
            Property = property;
        }

        public enum TreeNodeType
        {
            Root,
            Properties,
            InternalRelations,
            ExternalRelations
        }

        
        #endregion

    }
}
