using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// IAccountIdentityServices
	/// 
	/// This contract allow to define IAccountIdentity Service.
	/// 
	/// **Description** : This Web Service (alias, bank account, business structure) allows the retrieval of customer information.
	/// 
	/// **Use to** : - Gather all account customer information according customer and company references.
	/// 
	/// </summary>
	[MelneLinInfos(localId: 0, Public = true, AllAccess = true, Name = "AccountIdentityServices")]
	public interface IAccountIdentityServices : IApplicationService
	{
		/// <summary>
		/// AccountPropertiesGet
		/// 
		/// This method allows to retrieve the customer properties (alias, bank account, business structure) and permits to update the customer account according Customer and company reference.
		/// 
		/// **Description** : This method allows the retrieval of customer information.
		/// 
		/// **Use to** : - Gather all account customer information according customer and company references.
		/// 
		/// </summary>
		[MelneLinMethodInfos(orderId: 0, localId: 200020, AllAccess = true, Name = "AccountPropertiesGet")]
		IDataResult<IAccountIdentityProperties> AccountPropertiesGet(IWSIdentity identity);
		
	}
}
