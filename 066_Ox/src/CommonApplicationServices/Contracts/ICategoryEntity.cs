using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface describing the basic informations of a category.
	/// </summary>
	public interface ICategoryEntity : IValnetiaEntity
	{
		/// <summary>
		/// Category name.
		/// </summary>
		string Name { get; set; }

		/// <summary>
		/// Language of the name.
		/// </summary>
		string Language { get; set; }

		/// <summary>
		/// OxId of the category parent.
		/// </summary>
		int? ParentOxId { get; set; }

	}
}
