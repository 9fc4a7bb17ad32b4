using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.LayoutManager;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Internal Form Layout node tree view node. This node does not have a corresponding 
    /// serializable element in the protocol.
    /// </summary>
    internal class FormLayoutNodeTreeViewContent : ITreeViewContent
    {
        #region Variables

        private string _componentName;
        private IList<ITreeViewContent> _children;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="componentName">Associated component</param>
        /// <exception cref="ArgumentNullException">Occurs when <paramref name="componentName"/> is null</exception>
        public FormLayoutNodeTreeViewContent(string componentName)
        {
            // Only null is rejected; an empty component name is accepted and passed straight to
            // the layout lookup.
            if (componentName == null)
                throw new ArgumentNullException("componentName");

            _componentName = componentName;
        }

        #endregion

        #region ITreeViewContent Members

        #region Properties

        /// <summary>
        /// Gets the children
        /// </summary>
        /// <remarks>
        /// In this case, children contains <see cref="FormLayoutTreeViewContent"/>, elements corresponding to the saved FormLayout
        /// descriptors.
        /// </remarks>
        public IList<ITreeViewContent> Children
        {
            get
            {
                // Saved layouts are read once on first access; layouts saved afterwards do not
                // show until a new node is built.
                if (_children != null)
                    return _children;

                // The lookup runs in the getter, so the first read of Children, including the one
                // made by IsGrouping, triggers the query.
                var formLayouts = new FormLayoutBiz().FindByComponentName(_componentName, false);
                if (formLayouts == null || !formLayouts.Any())
                    _children = new List<ITreeViewContent>();
                else
                {
                    _children = formLayouts.Select(x => new FormLayoutTreeViewContent(x)).Cast<ITreeViewContent>().ToList();
                }

                return _children;
            }
        }

        #endregion

        #region IGetPropertyValue Members

        /// <summary>
        /// Gets the value for specified perperty name
        /// </summary>
        /// <param name="propertyName">Property name</param>
        /// <returns>The value corresponding to <paramref name="propertyName"/></returns>
        public object GetPropertyValue(string propertyName)
        {
            // A fixed caption that is not taken from the message composer, unlike the property
            // collection node.
            return "Form Layouts";
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // Evaluating this loads the layouts, so the grouping depends on whether any saved
            // layouts exist.
            return Children != null && Children.Any();
        }

        #endregion

        #region ISetPropertyValue Members

        /// <summary>
        /// Sets the proeprty value
        /// </summary>
        /// <param name="propertyName">Property name</param>
        /// <param name="value">Property value</param>
        /// <remarks>
        /// This implementation does nothing.
        /// </remarks>
        public void SetPropertyValue(string propertyName, object value)
        {
            //ignore
        }

        #endregion

        #endregion
    }
}
