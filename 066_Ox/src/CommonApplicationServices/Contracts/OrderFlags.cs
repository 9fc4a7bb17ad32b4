/*
 * Order bits: Shipped is 256, bit 8 (1 << 8), and None is 0.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	//ENUM = OrderFlags;
	public enum OrderFlags : int
	{
		None = 0,
		Shipped = 256,
	}
}
