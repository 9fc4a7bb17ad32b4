using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// IBrandFactory
	/// 
	/// This contract allows to define IBrandEntity factory.
	/// </summary>
	public interface IBrandFactory : IOxEntityFactory
	{
		/// <summary>
		/// NewBrandEntity
		/// </summary>
		IBrandEntity NewBrandEntity();
	}
}
