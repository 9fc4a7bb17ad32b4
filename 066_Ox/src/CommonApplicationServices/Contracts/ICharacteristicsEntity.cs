using System.Xml.Serialization;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface of ProductCharacteristicsEntity.
	/// </summary>
	[XmlRootAttribute("Characteristics")]
	public interface ICharacteristicsEntity : IProductIdentifEntity, IITCMethodList<ICharacteristicEntity>
	{
		/// <summary>
		/// Get/Set ProductCharacteristics.
		/// </summary>
		ICharacteristicEntity[] Characteristics{get;set;}

		/// <summary>
		/// Add ProductCharacteristic.
		/// </summary>
		void Add(ICharacteristicEntity characteristicEntity);

		/// <summary>
		/// Clear all the Characteristics.
		/// </summary>
		void Clear();
		void Clear(bool disposeAll);
		bool IsEmpty { get; }

		/// <summary>
		/// Gets the Count of Characteristics.
		/// </summary>
		int Count{get;}
	}
}
