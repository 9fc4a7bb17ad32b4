/*
 * Container of order ids returned by OrderGetManuallyConfirmed; its array has no setter.
 */
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
	#region IOrderIdListEntity

	public interface IOrderIdListEntity : IEntity
	{
        IOrderIdEntity[] OrderIdList { get; }
	}

	#endregion 
}
