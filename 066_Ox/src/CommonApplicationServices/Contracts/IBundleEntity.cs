using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// BundleEntity
	/// 
	/// This contract defines BundleEntity members.
	/// 
	/// **Description** : This Bundle entity contains the properties attached to a piece of lot.
	/// 
	/// **Use to** : - Validate a Bundle value regarding given schema.
	/// 
	/// 
	/// </summary>
	[XmlRootAttribute("Bundle")]
	public interface IBundleEntity : IValnetiaEntity, IITCMethodList<IBundledItemEntity>
	{

		/// <summary>
		/// Gets or sets the bundled items.
		/// </summary>
		IBundledItemEntity[] BundledItems
		{
			// Add, AddRange, Clear, Count and NoItemsFound all act on this array, so replacing it
			// through the setter also changes what they report; Count follows its length.
			get;
			set;
		}

		/// <summary>
		/// Shortuct method for Add on BundledItems.
		/// </summary>
		void Add(IBundledItemEntity BundledItemEntity);

		/// <summary>
		/// Shorcut method for AddRange on BundledItems.
		/// </summary>
		void AddRange(IBundledItemEntity[] BundledItems);

		/// <summary>
		/// Shortcut for Clear methods on BundleItems
		/// </summary>
		void Clear();
		void Clear(bool disposeAll);

		/// <summary>
		/// Gets BundledItems property count.
		/// </summary>
		int Count{get;}

		/// <summary>
		/// Indicates if there is bundled item(s) inside.
		/// </summary>
		bool NoItemsFound();

	}
}
