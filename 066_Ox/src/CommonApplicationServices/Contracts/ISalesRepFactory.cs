/*
 * Creates the three sales rep entity types: full, id-only and list. Like the quotation factory, it
 * extends IOxEntityFactory.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface ISalesRepFactory : IOxEntityFactory
    {
        ISalesRepEntity NewSalesRepEntity();
        ISalesRepIdEntity NewSalesRepIdEntity();
        ISalesRepListEntity NewSalesRepListEntity();
    }
}
