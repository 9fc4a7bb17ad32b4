using System;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface for the ProductCharacteristicEntity factory.
	/// </summary>
	public interface ICharacteristicFactory : IOxEntityFactory
	{

		#region Interface CharacteristicsEntity
		/// <summary>
		/// To use new ProductCharacteristicsEntity context free with out parameter.
		/// </summary>
		ICharacteristicsEntity NewCharacteristicsEntity();

		/// <summary>
		/// To use new ProductCharacteristicsEntity context free with parameter.
		/// </summary>
		ICharacteristicsEntity NewCharacteristicsEntity(IProductIdentifEntity identifProduct);
		#endregion

		#region Interface CharacteristicEntity
		/// <summary>
		/// To use new ProductCharacteristicEntity context free with out parameter.
		/// </summary>
		ICharacteristicEntity NewCharacteristicEntity();

		/// <summary>
		/// To use new ProductCharacteristicEntity context free with parameter.
		/// </summary>
		ICharacteristicEntity NewCharacteristicEntity(string name, string sysName, string[] values, string[] valueCodes, bool? supportAllLanguages);
		#endregion

		#region Format Methods
		/// <summary>
		/// Retrieve ProductCharacteristicEntity from String ({RenderedText as Characteristic})
		/// </summary>
		/// <param name="strCharacteristicEntity">the RenderedText of the ProductCharacteristicsEntity to be formatted.</param>
		/// <param name="sepNameValue">the separator name-value.</param>
		/// <param name="sepValue">the separator used by the value string.</param>
		/// <param name="sepCharacteristic">the separator used between two Characteristic.</param>
		ICharacteristicEntity[] CharacteristicEntityFormat(string strCharacteristicEntity, string sepNameValue, string sepValue, string sepCharacteristic);

		/// <summary>
		/// Retrieve ProductCharacteristicsEntity from String ({RenderedText as Characteristics}
		/// </summary>
		/// <param name="strCharacteristicEntity">the RenderedText of the ProductCharacteristicsEntity to be formatted.</param>
		/// <param name="sepNameValue">the separator name-value.</param>
		/// <param name="sepValue">the separator used by the value string.</param>
		/// <param name="sepCharacteristic">the separator used between two Characteristic.</param>
		ICharacteristicsEntity CharacteristicsEntityFormat(string strCharacteristicEntity, string sepNameValue, string sepValue, string sepCharacteristic);
		#endregion
	}
}
