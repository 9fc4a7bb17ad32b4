/*
 * Date range passed to OrderGetManuallyConfirmed; both bounds are non-nullable DateTime values.
 */
using System ;
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderPeriodEntity

    public interface IOrderPeriodEntity : IEntity 
	{
		DateTime StartDate { get; set; }
		DateTime EndDate { get; set; }
	}

    #endregion 

}
