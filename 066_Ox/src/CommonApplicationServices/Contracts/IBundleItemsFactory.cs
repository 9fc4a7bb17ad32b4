using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// IBundleItemsFactory
	/// 
	/// This contract allows to define IBundleItems factory.
	/// </summary>
	public interface IBundleItemsFactory : IOxEntityFactory
	{
		/// <summary>
		/// To use new BundleEntity called without parameter.
		/// </summary>
		IBundleEntity NewBundleEntity();

		/// <summary>
		/// To use new BundledItemEntity (used by a list) called without parameter.
		/// </summary>
		IBundledItemEntity NewBundledItemEntity();

		/// <summary>
		/// To use new BundledItemEntity (used by a list) called with parameter.
		/// </summary>
		IBundledItemEntity NewBundledItemEntity(IProductIdEntity productId, int quantity);

		/// <summary>
		/// To retrieve bundled items.
		/// </summary>
        IDataResult<IBundledItemEntity[]> BundledItemEntityFormat(string strBundledItemEntity, string assignementSeparator, string itemSeparator, string optionSeparator);

	}
}
