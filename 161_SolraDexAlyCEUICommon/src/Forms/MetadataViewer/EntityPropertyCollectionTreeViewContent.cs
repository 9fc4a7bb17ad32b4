using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Internal entity property collection tree view node
    /// </summary>
    internal class EntityPropertyCollectionTreeViewContent : ITreeViewContent
    {
        #region Variables

        private IEntityDescriptor _descriptor;
        private IList<ITreeViewContent> _children;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="descriptor">Entity descriptor</param>
        /// <exception cref="System.ArgumentNullException">Occurs when descriptor is null</exception>
        public EntityPropertyCollectionTreeViewContent(IEntityDescriptor descriptor)
        {
            if (descriptor == null)
                throw new ArgumentNullException("descriptor");

            _descriptor = descriptor;
        }

        #endregion

        #region ITreeViewContent Members

        #region Properties

        /// <summary>
        /// Gets the children
        /// </summary>
        public IList<ITreeViewContent> Children
        {
            get
            {
                // Built once and cached; later reads return the same list even if the entity's
                // properties change.
                if (_children != null)
                    return _children;

                // When the entity has no own properties, linked properties are not looked up
                // either, and the node ends up with no children.
                if (_descriptor.Properties == null || !_descriptor.Properties.Any())
                    _children = new List<ITreeViewContent>();
                else
                {
                    _children = _descriptor.Properties.Select(x => new EntityPropertyTreeViewContent(x)).Cast<ITreeViewContent>().ToList();
                    // Linked properties from the descriptor provider are appended after the
                    // entity's own properties, so own properties always come first.
                    foreach (var linkedPropertyDescriptor in FrameworkServices.DescriptorProvider.GetLinkedProperties(_descriptor.EntityName))
                    {
                        _children.Add(new EntityPropertyTreeViewContent(linkedPropertyDescriptor));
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
            // The property name is ignored; the caption comes from the message composer by a fixed
            // message code, so it follows that code's text.
            return FrameworkServices.MessageComposer.GetDescriptionFromCode(45926L);
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // True only when the entity has at least one own property, because linked properties
            // are never added otherwise.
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
