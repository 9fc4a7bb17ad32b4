using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Interface for the Category entity provider.
	/// </summary>
	public interface ICategoryFactory : IOxEntityFactory
	{
		/// <summary>
		/// Creates a new category entity.
		/// </summary>
		ICategoryEntity NewCategoryEntity();
	}
}
