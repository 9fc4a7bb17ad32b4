/*
 * Describes a DTO over one entity: its name, DTO type, entity name and entity descriptor, plus
 * lists of property and relation descriptors. ActivationInfo is reachable only through
 * IDTODescriptor.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services
{
    public class DTODescriptor : IDTODescriptor
    {
        #region Public Properties

        [Mandatory]
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string DTOName { get; set; }

        [Mandatory]
        public EmbeddedDTOTypeEnum DTOType { get; set; }

        /// <summary>
        /// EntityName and Entity are independent auto-properties; nothing here keeps them in step.
        /// </summary>
        [MaxTextLength(50)]
        [Mandatory]
        public string EntityName { get; set; }

        [Mandatory]
        public IEntityDescriptor Entity
        {
            get;
            set;
        }

        [Mandatory]
        public IList<IDTOPropertyDescriptor> Properties
        {
            get;
            set;
        }

        [Mandatory]
        public IList<IDTORelationDescriptor> Relations
        {
            get;
            set;
        }

        #endregion Public Properties

        #region IDTODescriptor Implementation

        /// <summary>
        /// An explicit interface auto-property with its own backing field, so code holding a
        /// DTODescriptor must cast to IDTODescriptor to read or set it.
        /// </summary>
        IActivationInfo IDTODescriptor.ActivationInfo
        {
            get;
            set;
        }
        #endregion IDTODescriptor Implementation

        #region Constructor

        /// <summary>
        /// Starts both lists as empty List instances, so Add works on a new descriptor; they stay
        /// non-null until a caller assigns null.
        /// </summary>
        public DTODescriptor()
        {
            this.Properties = new List<IDTOPropertyDescriptor>();
            this.Relations = new List<IDTORelationDescriptor>();
        }

        #endregion Constructor
    }
}
