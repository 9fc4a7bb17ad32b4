/*
 * Describes a controller: its name, controller type, optional base class, component, and the
 * manager it uses, held both as ManagerName and as an IManagerDescriptor.
 */
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services
{
    public class ControllerDescriptor : IControllerDescriptor
    {
        #region Public Properties

        [Mandatory]
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string ControllerName { get; set; }

        [Mandatory]
        public EmbeddedControllerTypeEnum ControllerType { get; set; }

        /// <summary>
        /// The only text property here without Mandatory.
        /// </summary>
        [ValidIdentifier]
        [MaxTextLength(50)]
        [Trim]
        public string BaseClassName { get; set; }

        [Mandatory]
        [MaxTextLength(50)]
        public string ComponentName { get; set; }

        [Mandatory]
        [MaxTextLength(50)]
        public string ManagerName { get; set; }
        
        /// <summary>
        /// ManagerName and ManagerDescriptor are plain auto-properties set separately; nothing here
        /// keeps them in step.
        /// </summary>
        [Mandatory]
        public IManagerDescriptor ManagerDescriptor { get; set; }
        
        #endregion Public Properties
    }
}
