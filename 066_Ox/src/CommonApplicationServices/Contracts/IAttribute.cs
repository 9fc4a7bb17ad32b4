using System;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface defining the seller's overprice attributes.
	/// </summary>
	[XmlRootAttribute("Attribute")]
	public interface IAttribute : IEntity
	{
		/// <summary>
		/// Sets out the attribute displayed text.
		/// </summary>
		string DisplayedText{get;set;}

		/// <summary>
		/// Sets out the attribute internal code.
		/// </summary>
		string AttributeCode { get; set; }

		/// <summary>
		/// Sets out the attribute method.
		/// </summary>
		AttributeCodeMethod AttributeCodeMethod{get;set;}

		/// <summary>
		/// Gets out or sets the attribute product type.
		/// </summary>
		ProductAttributeType AttributeProductType {get;set;}

		/// <summary>
		/// Gets out or sets the entity containg price informations.
		/// </summary>
		IPriceVATModeEntity Price{ get; set; }

		/// <summary>
		/// Gets out or sets the entity containg price 1 informations.
		/// </summary>
		IPriceVATModeEntity Price1 { get; set; }

		/// <summary>
		/// Gets out or sets the entity containg price 2 informations.
		/// </summary>
		IPriceVATModeEntity Price2 { get; set; }

		/// <summary>
		/// Gets out or sets the entity containg price 3 informations.
		/// </summary>
		IPriceVATModeEntity Price3 { get; set; }

		/// <summary>
		/// Gets out or sets the entity containg price 4 informations.
		/// </summary>
		IPriceVATModeEntity Price4 { get; set; }
	}
}
