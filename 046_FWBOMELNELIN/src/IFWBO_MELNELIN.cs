/*
 * Defines the COM dispatch contract of the main component: connection, authentication and status
 * properties, followed by operations that import, list, update and test authentication. Every
 * operation takes an int ditta argument.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    /// <summary>
    /// Late-bound clients bind through this fixed Guid and the DispId values below, so changing any
    /// of them breaks existing callers.
    /// </summary>
    [Guid("00f4a3ad-c365-4aa1-adfd-bb641910edfb")]
    public interface IFWBO_MELNELIN
    {
        /// <summary>
        /// Dispatch ids don't have to follow the order of declaration. DateRif was added later as
        /// 10, but each id must stay unique and stable.
        /// </summary>
        [DispId(1)]
        string ConnectionString { get; set; }
        [DispId(2)]
        int StatusCode { get; set; }
        [DispId(3)]
        string ErrorDetails { get; set; }
        [DispId(4)]
        string appID{ get; set; }
        [DispId(5)]
        string token { get; set; }
        [DispId(6)]
        int UserImport(string login, int ditta);
        [DispId(7)]
        int ProductImport(string codicearticolo, string opzione, int ditta);
        [DispId(8)]
        CLSFW_ITaxRateListEntity TaxRateGetList(int ditta);
        [DispId(9)]
        void OrderGetMoreDetails(int ditta);
        [DispId(10)]
        string DateRif { get; set; }

        [DispId(11)]
        void ProductCharacteristicsUpdate(string codicearticolo, string opzione, int ditta);
        [DispId(12)]
        void ProductUpdateQuantityInStock(string codicearticolo, string opzione, int ditta);
        [DispId(13)]
        CLSFW_IShippingTypeListEntity ShippingTypeGetList(int ditta);
        [DispId(14)]
        Boolean TestAuthentication(int ditta);






    }
}
