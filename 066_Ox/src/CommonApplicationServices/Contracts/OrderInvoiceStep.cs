/*
 * Invoice progress states: Error -1, Running 1, OK 10; the default value 0 has no name.
 */
namespace Ox.CommonApplicationServices.Contracts
{
	using System;

	//ENUM = OrderInvoiceStep;
	[Serializable()]
	public enum OrderInvoiceStep : int
	{
		Error = -1,
		Running = 1,
		OK=10,
	}
}
