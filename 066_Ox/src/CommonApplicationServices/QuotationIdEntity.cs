/*
 * Carries only a quotation identifier, the inherited OxId, for XML and service exchange;
 * XmlInclude registers QuotationEntity as a type the serializer may meet where this one is
 * declared.
 */
namespace Ox.CommonApplicationServices
{
	using System;
	using Ox.Sys.JalsaLio;
	using Ox.Sys.JalsaLio.Entity;
	using System.Xml.Serialization;
	using Ox.Framework.Sys.Utils;
	using Ox.CommonApplicationServices.Contracts;





	[Serializable]
	[System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
	[XmlRoot("QuotationId")]
	[XmlInclude(typeof(QuotationEntity))]
	public class QuotationIdEntity : ValnetiaEntity, IQuotationIdEntity
	{

		#region Properties
       
		/// <summary>
		/// Id du quote demande
		/// </summary>
		[XmlElement(ElementName = "OxID")]
		[ServicePropertyInfos(Order = 1)]
		[OxMemberDisplayOptions(AllowGroup=false,AllowShowHide=false)]
        public override int? OxId
        {
            // Both accessors only forward to the base, so the override changes no value, only the
            // XML name OxID and the attributes.
            get
            {
                return base.OxId;
            }
            set
            {
                base.OxId=value;
            }
        }

        #endregion

		internal QuotationIdEntity()
		{
		}

	}
}
