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
    /// Internal entity tree view node
    /// </summary>
    internal class EntityTreeViewContent : ITreeViewContent
    {
        /// <summary>
        /// Key for the deserialization name in each row of the deserialization level grid; the grid
        /// columns must use this same key.
        /// </summary>
        internal const string DeserializationNameColName = "deserializationNameColName";
        /// <summary>
        /// Key for the deserialization level value in each row, stored next to its name in the same
        /// row.
        /// </summary>
        internal const string DeserializationLevelColName = "deserializationLevelColName";

        #region Variables

        private IEntityDescriptor _descriptor;
        private IList<ITreeViewContent> _children;
        private IData _gridDLevelData;

        #endregion

        #region Constructors

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="descriptor">Entity descriptor</param>
        /// <exception cref="System.ArgumentNullException">Occurs when descriptor is null</exception>
        public EntityTreeViewContent(IEntityDescriptor descriptor)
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
        public IEntityDescriptor Descriptor
        {
            get { return _descriptor; }
        }

        /// <summary>
        /// Gets the children
        /// </summary>
        /// <remarks>
        /// In this case, children contains the property collection node and the internal and external relation nodes
        /// </remarks>
        public IList<ITreeViewContent> Children
        {
            get
            {
                // The three sub-nodes are always created in this order: properties, internal
                // relations, external relations. Each one loads its own content only when it is
                // expanded.
                if (_children == null)
                {
                    _children = new List<ITreeViewContent>()
                    {
                        new EntityPropertyCollectionTreeViewContent(_descriptor),
                        new EntityInternalRelationNodeTreeViewContent(_descriptor),
                        new EntityExternalRelationNodeTreeViewContent(_descriptor),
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
            // The property name is ignored; the node always shows the entity name.
            return _descriptor.EntityName;
        }

        #endregion

        #region IHasGroupingExpression Members

        /// <summary>
        /// Determines whether this node must be part of GroupDescription
        /// </summary>
        /// <returns>True if this node must be grouped; otherwise false</returns>
        public bool IsGrouping()
        {
            // Always true, because an entity node always has its three fixed sub-nodes.
            return true;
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
        public IData GridDLevelData
        {
            get
            {
                // Built lazily once; setting null forces the next read to rebuild the data from
                // the descriptor.
                if (_gridDLevelData == null)
                    _gridDLevelData = CreateGridDLevelData();

                return _gridDLevelData;
            }
            set
            {
                _gridDLevelData = value;
            }
        }

        #region Protected & Private

        /// <summary>
        /// Create the data source for the current column
        /// </summary>
        /// <returns>Data source as <see cref="IData"/></returns>
        private IData CreateGridDLevelData()
        {
            IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();

            // A null or empty level list gives an empty data source, so the grid shows no rows
            // instead of failing.
            if (_descriptor.AvailableDeserializationLevels == null ||
                !_descriptor.AvailableDeserializationLevels.Any())
                return new DataGeneric(data);

            // One row per available level, kept in the descriptor's order. For example, two levels
            // give two rows, each holding a name and a level.
            foreach (var availDL in _descriptor.AvailableDeserializationLevels)
            {
                var candidate = new Dictionary<string, object>();
                candidate.Add(DeserializationNameColName, availDL.DeserializationName);
                candidate.Add(DeserializationLevelColName, availDL.DeserializationLevel);
                data.Add(candidate);
            }

            return new DataGeneric(data);
        }

        #endregion
    }
}
