/*
 * Packaging condition of a product; None is 0, the default.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	//ENUM = ProductPackagingStatus;
	[Serializable()]
	public enum ProductPackagingStatus : int
	{
		None = 0,
		New = 1,
		Used = 2,
		Refurbished = 3,
	}
}
