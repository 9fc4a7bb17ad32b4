/*
 * Ties one DTO property to the entity property behind it, both by name and through the entity
 * property's IPropertyDescriptor; all five members carry Mandatory.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services
{
    public class DTOPropertyDescriptor : IDTOPropertyDescriptor
    {
        #region Public Properties

        /// <summary>
        /// MaxLength here is the System.ComponentModel.DataAnnotations attribute imported above,
        /// not the MaxTextLength used by the controller and manager descriptors.
        /// </summary>
        [Mandatory]
        [MaxLength(50)]
        public string DTOName { get; set; }

        [Mandatory]
        [MaxLength(50)]
        public string PropertyName { get; set; }

        [Mandatory]
        [MaxLength(50)]
        public string EntityName { get; set; }

        [Mandatory]
        [MaxLength(50)]
        public string EntityPropertyName { get; set; }

        [Mandatory]
        public IPropertyDescriptor EntityPropertyDescriptor { get; set; }
        #endregion Public Properties
    }
}
