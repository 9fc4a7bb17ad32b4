using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Internal group tree view node
    /// </summary>
    internal class GroupTreeViewContent : ITreeViewContent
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
        public GroupTreeViewContent(IComponentGroupDescriptor descriptor)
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
                    // Components are loaded once, on first access, from the global descriptor
                    // provider and then cached.
                    var dProvider = SolraDex.AlyCE.Services.FrameworkServices.DescriptorProvider;
                    var components = dProvider.GetComponentList(_descriptor.GroupName);
                    // Only null is treated as "no components"; an empty list produces the same
                    // empty result through ToList.
                    if (components == null)
                        _children = new List<ITreeViewContent>();
                    else
                    {
                        // Every listed name is read into a full component descriptor right away,
                        // so expanding a large group reads all of its components at once.
                        var treeViewContens = components
                            .Select(x => new ComponentTreeViewContent(dProvider.ReadComponentDescriptor(x)))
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
            // Calling this loads the group's components if they have not been loaded yet.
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
