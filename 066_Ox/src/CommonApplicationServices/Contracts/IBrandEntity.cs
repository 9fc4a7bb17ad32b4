using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// BrandEntity
	/// 
	/// This contract defines BrandEntity members.
	/// 
	/// **Description** : This Brand entity contains the properties attached to a brand.
	/// 
	/// **Use to** : - Validate a brand value regarding brand repository.
	/// 
	/// 
	/// </summary>
	public interface IBrandEntity : IValnetiaEntity
	{
		/// <summary>
		/// The brand Name.
		/// </summary>
		string Name{get;set;}


	}
}
