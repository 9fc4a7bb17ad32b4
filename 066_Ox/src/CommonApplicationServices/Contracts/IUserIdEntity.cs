/*
 * Minimal user identity: it adds only Email to IValnetiaEntity and is what reads and deletes
 * accept.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using Ox.Sys.JalsaLio.Entity;

	//NAMESPACE = Ox.CommonApplicationServices.Contracts;

	//ENTITY = UserId;
	public interface IUserIdEntity : IValnetiaEntity 
	{
		string Email { get; set; } 
	}
}
