/*
 * Query and result of UserGetList: a modified-date window plus a get-only array of user id
 * entities.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	using Ox.Sys.JalsaLio.Entity;

	//NAMESPACE = Ox.CommonApplicationServices.Contracts;
	//ENTITY = UserListEntity;
	
	public interface IUserListEntity : IEntity
	{
		DateTime LatestModifiedDateStart {get; set;}
		DateTime LatestModifiedDateEnd { get; set; }
		IUserIdEntity[] UserList { get; } 
	}
}
