/*
 * Creates empty instances of each user contract entity: the full user, the id-only user, the list
 * query and the three shipping-address entities; NewUserEntity also has an overload taking
 * constructAll.
 */
namespace Ox.CommonApplicationServices.Contracts
{
		using System.Data.Common;


	using Ox.Sys.JalsaLio.Contracts;


	//NAMESPACE = Ox.CommonApplicationServices.Contracts;
	//FACTORY = UserFactory;

	public interface IUserFactory: IOxEntityFactory
	{
		IUserEntity NewUserEntity();
		IUserEntity NewUserEntity(bool constructAll );
		IUserIdEntity NewUserIdEntity();
		IUserListEntity NewUserListEntity();
		IUserShippingAddressEntity NewUserAddressEntity();
		IUserShippingAddressLabelsEntity NewUserAddressLabelsEntity();
		IUserShippingAddressIdEntity NewUserAddressIdEntity();
	}
}
