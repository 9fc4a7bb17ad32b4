using System;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio.Attributes;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities

    /// <summary>
    /// This class defines ProgressState entity.<br/>
    /// This entity is used as input and output parameter for all <see cref="Service"/>s of type ProgressState service.<br/>
    /// The RBS.CommonApplicationServices part of data transfert object for the ProgressState service is <see cref="ProgressStateEntity"/>.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ProgressStateId")]
    [XmlInclude(typeof(ProgressStateEntity))]
    public class ProgressStateIdEntity : ValnetiaEntity, IProgressStateIdEntity
    {
        /// <summary>
        /// Has no members of its own; it serves as the id base, and XmlInclude lets
        /// ProgressStateEntity appear where this type is expected.
        /// </summary>
        internal ProgressStateIdEntity()
        {
        }

	
    }
    #endregion Entities

}
