using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface of ProductCharacteristicEntity.
	/// </summary>
	[System.Xml.Serialization.XmlRootAttribute("Characteristic")]
	public interface ICharacteristicEntity : IEntity
	{
		/// <summary>
		/// Gets or sets the name a value.
		/// </summary>
		string Name{get;set;}

		/// <summary>
		/// Indicates if the value supports all languages.
		/// </summary>
		bool? SupportAllLanguages{get; set;}

		/// <summary>
		/// Gets or sets the system name of the value.
		/// </summary>
		string SysName{get;set;}

		/// <summary>
		/// Gets or sets the values.
		/// </summary>
		string[] Values{get;set;}

		/// <summary>
		/// Gets or sets the value codes.
		/// </summary>
		string[] ValueCodes { get; set; }
	}
}
