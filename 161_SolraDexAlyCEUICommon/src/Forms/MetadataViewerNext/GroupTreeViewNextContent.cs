using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewerNext
{
    internal class GroupTreeViewNextContent : ITreeViewContent
    {
        #region Variables

        private IComponentGroupDescriptor _descriptor;
        private IList<ITreeViewContent> _children;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="descriptor">Group descriptor</param>
        /// <exception cref="System.ArgumentNullException">Occurs when descriptor is null</exception>
        public GroupTreeViewNextContent(IComponentGroupDescriptor descriptor)
        {
            if (descriptor == null)
                throw new ArgumentNullException("descriptor");

            _descriptor = descriptor;
        }

        #endregion

        #region ITreeViewContent Members

        #region Properties

        /// <summary>
        /// Gets the descriptor associated with this node
        /// </summary>
        public IComponentGroupDescriptor Descriptor
        {
            get { return _descriptor; }
        }

        /// <summary>
        /// Gets the children
        /// </summary>
        public IList<ITreeViewContent> Children
        {
            get
            {
                if (_children == null)
                {
                    // Loaded once and cached; this works like the older group node but builds the
                    // newer component nodes.
                    var dProvider = SolraDex.AlyCE.Services.FrameworkServices.DescriptorProvider;
                    var components = dProvider.GetComponentList(_descriptor.GroupName);
                    // Only null counts as "none"; an empty list still gives an empty list of
                    // children.
                    if (components == null)
                        _children = new List<ITreeViewContent>();
                    else
                    {
                        // Each component descriptor is read immediately, one provider call per
                        // component name.
                        var treeViewContens = components
                            .Select(x => new ComponentTreeViewNextContent(dProvider.ReadComponentDescriptor(x)))
                            .Cast<ITreeViewContent>()
                            .ToList();

                        _children = treeViewContens;
                    }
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
            return _descriptor.GroupName;
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // Calling this loads the component list if it has not been loaded yet.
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
