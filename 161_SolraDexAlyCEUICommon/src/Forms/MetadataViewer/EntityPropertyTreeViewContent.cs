using System;
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Internal entity property tree view node
    /// </summary>
    internal class EntityPropertyTreeViewContent : ITreeViewContent
    {
        #region Variables

        private IPropertyDescriptor _descriptor;
        private IList<ITreeViewContent> _children;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="descriptor">Property descriptor</param>
        /// <exception cref="System.ArgumentNullException">Occurs when descriptor is null</exception>
        public EntityPropertyTreeViewContent(IPropertyDescriptor descriptor)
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
        public IPropertyDescriptor Descriptor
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
                // A property node is always a leaf; the empty list is created once so callers
                // never receive null.
                if (_children == null)
                {
                    _children = new List<ITreeViewContent>();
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
            // Every column reads the property name, because the property name parameter is
            // ignored.
            return _descriptor.PropertyName;
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            //Don't render GroupDescription for nodes of this type
            return false;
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
