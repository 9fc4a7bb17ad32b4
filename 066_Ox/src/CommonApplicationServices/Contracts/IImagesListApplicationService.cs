using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// IImagesListApplicationService
	/// 
	/// This contract allows to define IImage List Application Service.
	/// 
	/// **Description** : This Images List Web Service allows the manipulation of products imagess.
	/// 
	/// **Use to** : - Create an images list ; - Delete an images list.
	/// 
	/// 
	/// </summary>
	[MelneLinInfos(localId: 15, Public = false)]
	public interface IImagesListApplicationService : IApplicationService
	{

		/// <summary>
		/// ImagesListDelete
		/// 
		/// Delete an images list.
		/// 
		/// **Description** : This method permit to delete an images list
		/// 
		/// **Use to** : - Delete an images list
		/// </summary>
		/// <returns>Returns a IDataResult.</returns>
		[MelneLinMethodInfos(orderId: 3, localId: 21002)]
		IDataResult<int> ImagesListDelete(IWSIdentity identity,IImagesListIdEntity ImagesListId);

		/// <summary>
		/// ImagesListAdd
		/// 
		/// Create an images list.
		/// 
		/// **Description** : This method permit to create an images list
		/// 
		/// **Use to** : - Create an images list
		/// </summary>
		/// <returns>Returns a IDataResult.</returns>
		[MelneLinMethodInfos(orderId: 2, localId: 21001)]
		IDataResult<int> ImagesListAdd(IWSIdentity identity,IImagesListEntity ImagesList);
	}
}
