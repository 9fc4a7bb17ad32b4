/*
 * Describes a manager: its name, manager type, optional base class, and the DTO it serves, held
 * both as DTOName and as an IDTODescriptor.
 */
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services
{
    public class ManagerDescriptor : IManagerDescriptor
    {
        #region Public Properties

        [Mandatory]
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string ManagerName { get; set; }
        
        [Mandatory]
        public EmbeddedManagerTypeEnum ManagerType { get; set; }

        /// <summary>
        /// The only property here without Mandatory.
        /// </summary>
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string BaseClassName { get; set; }

        [MaxTextLength(50)]
        [Mandatory]
        public string DTOName { get; set; }
        
        /// <summary>
        /// DTOName and DTODescriptor are set separately; nothing here keeps them in step.
        /// </summary>
        [Mandatory]
        public IDTODescriptor DTODescriptor { get; set; }
        
        #endregion Public Properties
    }
}
