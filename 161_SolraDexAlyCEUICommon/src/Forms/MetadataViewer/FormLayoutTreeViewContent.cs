using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Form Layout node tree view node
    /// </summary>
    internal class FormLayoutTreeViewContent : ITreeViewContent
    {
        #region Variables

        private FormLayout _formLayout;
        private IList<ITreeViewContent> _children;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="formLayout">Form Layout</param>
        /// <exception cref="System.ArgumentNullException">Occurs when formLayout is null</exception>
        public FormLayoutTreeViewContent(FormLayout formLayout)
        {
            // The layout must be present, because the form name is read from it on every display.
            if (formLayout == null)
                throw new ArgumentNullException("formLayout");

            _formLayout = formLayout;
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
                // A layout node is always a leaf; the list is created once so callers never
                // receive null.
                if (_children == null)
                {
                    _children = new List<ITreeViewContent>();
                }

                return _children;
            }
        }

        /// <summary>
        /// Gets the Form Layout associated with this node
        /// </summary>
        public FormLayout Descriptor
        {
            get { return _formLayout; }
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
            // The property name is ignored; the node always shows the layout's form name.
            return _formLayout.FormName;
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // Never grouped, which matches its children always being empty.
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
