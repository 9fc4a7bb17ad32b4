/*
 * Product attribute kinds on a short; None is 0 and so the default.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	//DOMAIN ProductAttributeType;
	//SQLTYPE = smallint;
	[Serializable()]
	public enum ProductAttributeType : short
	{
		None = 0,
		Material = 1,
		Intangible = 2,
	}
}
