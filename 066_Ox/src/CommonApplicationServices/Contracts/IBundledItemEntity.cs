using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// IBundledItemEntity
	/// 
	/// This contract defines BundledItemEntity members. A BundledItem is the pair asset nature / quantityToSold of the given asset nature.
	/// 
	/// **Description** : This BundledItemEntity contains the properties attached to a pair (asset nature / quantity).
	/// 
	/// **Use to** : - Validate a quantityToSold value attached to an asset.
	/// 
	/// 
	/// </summary>
	[XmlRootAttribute("BundledItem")]
	public interface IBundledItemEntity : IEntity
	{
		/// <summary>
		/// Gets or sets the quantity
		/// </summary>
		int Quantity{get;set;}

		/// <summary>
		/// Gets or sets the product identifier.
		/// </summary>
		IProductIdEntity ProductId{ get; set; }
	}
}
