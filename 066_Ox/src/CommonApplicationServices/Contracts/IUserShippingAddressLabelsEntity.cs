/*
 * Pairs the user's Email with one Labels string, the only payload UserSyncShippingAddresses
 * receives.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using Ox.Sys.JalsaLio.Entity;

	//NAMESPACE = Ox.CommonApplicationServices.Contracts;

	//ENTITY = UserShippingAddressLabels;
	public interface IUserShippingAddressLabelsEntity : IUserIdEntity
	{
		string Labels { get; set; }
	}
}
