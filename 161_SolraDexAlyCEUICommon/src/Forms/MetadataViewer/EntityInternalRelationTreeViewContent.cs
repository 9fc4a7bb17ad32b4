using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Principal;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    /// <summary>
    /// Internal entity relation tree view node
    /// </summary>
    internal class EntityInternalRelationTreeViewContent : ITreeViewContent
    {
        /// <summary>
        /// Key under which each row stores the principal side's property name; the detail grid
        /// columns must use this same key to find the value.
        /// </summary>
        internal const string PrincipalPropertyColName = "principalPropertyColName";
        /// <summary>
        /// Key under which each row stores the dependent side's property name, paired by position
        /// with the principal key in the same row.
        /// </summary>
        internal const string DependentPropertyColName = "dependentPropertyColName";

        #region Variables

        private IRelationDescriptor _descriptor;
        private IList<ITreeViewContent> _children;
        private IData _gridPropertyData;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="descriptor">Relation descriptor</param>
        /// <exception cref="System.ArgumentNullException">Occurs when descriptor is null</exception>
        public EntityInternalRelationTreeViewContent(IRelationDescriptor descriptor)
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
        public IRelationDescriptor Descriptor
        {
            get { return _descriptor; }
        }

        /// <summary>
        /// Gets the children
        /// </summary>
        /// <remarks>
        /// In this case, children contains a descriptor for <see cref="IRelationDescriptor.DependentEntityDescriptor"/>
        /// </remarks>
        public IList<ITreeViewContent> Children
        {
            // Built once on first read and then cached, so later changes to the descriptor's
            // dependent entity are not reflected in this list.
            get
            {
                if (_children == null)
                {
                    _children = new List<ITreeViewContent>()
                    {
                        new EntityTreeViewContent(_descriptor.DependentEntityDescriptor),
                    };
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
            // The property name is ignored; the node always shows the principal navigation
            // property name whatever column asks for it.
            return _descriptor.PrincipalNavigationPropertyName;
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // Children always holds exactly one entity node here, so this is true for every
            // relation node.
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

        /// <summary>
        /// Gets the <see cref="IData"/> attached to the current grid column, generating the data, if necessary
        /// </summary>
        public IData GridPropertyData
        {
            get
            {
                // Created on first read only; assigning null through the setter makes the next
                // read rebuild the data from the descriptor.
                if (_gridPropertyData == null)
                    _gridPropertyData = CreatePropertyData();

                return _gridPropertyData;
            }
            set
            {
                _gridPropertyData = value;
            }
        }

        #region Protected & Private

        /// <summary>
        /// Create the data source for the current column
        /// </summary>
        /// <returns>Data source as <see cref="IData"/></returns>
        private IData CreatePropertyData()
        {
            IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();

            // A null or empty principal list yields an empty data source rather than an error, and
            // the dependent list is then never read.
            if (_descriptor.PrincipalAssociationProperties == null ||
                !_descriptor.PrincipalAssociationProperties.Any())
                return new DataGeneric(data);

            int num =_descriptor.PrincipalAssociationProperties.Count;
            // Rows pair principal and dependent properties by index, so both lists must have the
            // same length; a mismatch throws instead of silently dropping or misaligning keys.
            if (num != _descriptor.DependentAssociationProperties.Count)
                throw new InvalidOperationException(
                    string.Format("Principal Association Properties (#{0}) are different from Dependent Association Properties (#{1})",
                        num, _descriptor.DependentAssociationProperties.Count));

            // For two keys, for example A and B on the principal side and X and Y on the dependent
            // side, this yields two rows: A paired with X and B paired with Y.
            for (int i = 0; i < _descriptor.PrincipalAssociationProperties.Count; i++)
            {
                var principal = _descriptor.PrincipalAssociationProperties[i];
                var dependent = _descriptor.DependentAssociationProperties[i];
                var candidate = new Dictionary<string, object>();
                candidate.Add(PrincipalPropertyColName, principal.PropertyName);
                candidate.Add(DependentPropertyColName, dependent.PropertyName);
                data.Add(candidate);
            }

            return new DataGeneric(data);
        }

        #endregion
    }
}
