/*
 * Price slots where PriceN has value N-1, e.g. Price3 is 2; None is -1, so the default 0 is
 * Price1, not None.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	//ENUM = PriceIndex;
	[Serializable()]
	public enum PriceIndex : int
	{
		None = -1,
		Price1 = 0,
		Price2 = 1,
		Price3 = 2,
		Price4 = 3,
		Price5 = 4,
		Price6 = 5,
		Price7 = 6,
		Price8 = 7,
		Price9 = 8,
		Price10 = 9,
	}
}
