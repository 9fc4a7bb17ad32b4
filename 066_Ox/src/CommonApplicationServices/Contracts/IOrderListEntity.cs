/*
 * Search header plus the resulting order ids; both OrderGetList and OrderCount take it.
 */
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
	#region IOrderListEntity

    public interface IOrderListEntity : IOrderListHeaderEntity
    {
        IOrderIdEntity[] OrderList { get; }
    }

	#endregion 
}
