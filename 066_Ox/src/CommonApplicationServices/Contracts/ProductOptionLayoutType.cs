/*
 * Layouts 0 to 2; Min and Max alias the first and last, so Min <= v <= Max bounds the range.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	//DOMAIN ProductOptionLayoutType;
	//SQLTYPE = smallint;
	[Serializable()]
	public enum ProductOptionLayoutType : short
	{
		DropDownList = 0,
		Min = DropDownList,
		Table = 1,
		ImageMatrix = 2,
		Max = ImageMatrix,
	}
}
