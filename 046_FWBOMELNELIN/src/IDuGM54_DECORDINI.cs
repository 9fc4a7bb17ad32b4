/*
 * Declares one flat shape for a row of order data: order and customer keys, billing and shipping
 * address, totals and tax, payment, notes, the values of one item line, and two common fields.
 * Order-level and item-level properties sit side by side with no nesting, so each row carries both
 * at once.
 */
using System;
using Dapper;
using Dapper.Contrib.Extensions;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    /// <summary>
    /// Hidden from COM, so only .NET code can use this interface, unlike the COM-visible contracts
    /// around it.
    /// </summary>
    [ComVisible(false)]
    public interface IDuGM54_DECORDINI
    {
        #region Order
        /// <summary>
        /// The order date is a string here. GM54_ORDERDATE at the end is a separate DateTime?
        /// property, and nothing in this interface keeps the two in step.
        /// </summary>
        string GM54_ORDATE { get; set; }
        int? GM54_OROXID { get; set; }

        string GM54_USEMAIL { get; set; }
        int? GM54_USOXID { get; set; }

        #endregion

        #region BillingDetails
        string GM54_BITITLE { get; set; }
        string GM54_BIFIRSTNAME { get; set; }
        string GM54_BILASTNAME { get; set; }
        string GM54_BICOMPANY { get; set; }
        string GM54_BIFLOOR { get; set; }
        string GM54_BIRESIDENCE { get; set; }
        string GM54_BISTREET { get; set; }
        string GM54_BIOTHERINFO { get; set; }
        string GM54_BIZIPCODE { get; set; }
        string GM54_BICITY { get; set; }
        string GM54_BISTATE { get; set; }
        string GM54_BICOUNTRYCODE { get; set; }
        string GM54_BICOUNTRYNAME { get; set; }
        string GM54_BIPHONE { get; set; }
        string GM54_BIPHONE2 { get; set; }
        string GM54_BIFAX { get; set; }

        #endregion

        #region Cover
        string GM54_COVATNUMBER { get; set; }
        #endregion

        #region Shipping
        string GM54_SHCOMPANY { get; set; }
        string GM54_SHTITLE { get; set; }
        string GM54_SHFIRSTNAME { get; set; }
        string GM54_SHLASTNAME { get; set; }
        string GM54_SHSTREET { get; set; }
        string GM54_SHOTHERINFO { get; set; }
        string GM54_SHZIPCODE { get; set; }
        string GM54_SHCITY { get; set; }
        string GM54_SHSTATE { get; set; }
        string GM54_SHCOUNTRYCODE { get; set; }
        string GM54_SHCOUNTRYNAME { get; set; }
        string GM54_SHPHONE { get; set; }

        string GM54_SHINFOS { get; set; }

        #endregion

        #region Details
        /// <summary>
        /// These are byte? rather than bool?, so they can hold null or any value from 0 to 255, and
        /// the interface gives the values no meaning.
        /// </summary>
        byte? GM54_ORVATINCLUDED { get; set; }
        byte? GM54_ECINCLUDED { get; set; }

        /// <summary>
        /// Every amount and rate in this region is double?, so null is a separate state from zero,
        /// and any sums follow binary floating-point rounding.
        /// </summary>
        double? GM54_ORTOTAL { get; set; }
        double? GM54_ORTOTDISCOUNTED { get; set; }

        double? GM54_DIRATE { get; set; }
        double? GM54_DIAMOUNT { get; set; }

        double? GM54_ORTOTALTAX { get; set; }

        string GM54_SHMETHODNAME { get; set; }
        double? GM54_SHTAXRATE { get; set; }
        double? GM54_SHPRICETAXESCL { get; set; }
        double? GM54_SHPRICETAXINCL { get; set; }
        double? GM54_SHVATAMOUNT { get; set; }

        double? GM54_ORNETAMOUNTDUE { get; set; }

        double? GM54_ECAMOUNTTAXINCL { get; set; }
        int? GM54_ORTOTWEIGHT { get; set; }

        string GM54_ORLANGUAGE { get; set; }
        #endregion

        #region Payment
        string GM54_PANAME { get; set; }
        int? GM54_PASTATUS { get; set; }
        string GM54_PADATE { get; set; }
        #endregion


        #region Note
        string GM54_ORREMIPADDRESS { get; set; }
        string GM54_ORINSTRUCTION { get; set; }
        string GM54_ORINTERNATIONALNOTE { get; set; }

        string GM54_SHTRACKINGNUMBER { get; set; }

        #endregion

        #region Items
        /// <summary>
        /// Each row holds the fields of one item, so an order's item values appear one line at a
        /// time next to the order columns above.
        /// </summary>
        int? GM54_ITOXID { get; set; }

        string GM54_ITORIGINALCODE { get; set; }

        string GM54_ITNAME { get; set; }
        int? GM54_ITQUANTITY { get; set; }

        double? GM54_ITGROSSPRICE { get; set; }
        double? GM54_ITGROSSAMOUNT { get; set; }
        double? GM54_ITTAXRATE { get; set; }
        double? GM54_ITDISCOUNTRATE { get; set; }

        double? GM54_ITNETPRICE { get; set; }
        double? GM54_ITNETAMOUNT { get; set; }
        double? GM54_ITVATAMOUNT { get; set; }

        double? GM54_ITECOTAXVALTACINCL { get; set; }

        string GM54_ITDISCOUNTCOUPON { get; set; }

        #endregion

        #region Common

        /// <summary>
        /// Unlike almost every other member, these two are not nullable, so an unset value reads as
        /// 0 instead of null.
        /// </summary>
        int GM54_DITTA_CG18 { get; set; }

        byte GM54_INDGESTIONE { get; set; }
        
        #endregion


        /// <summary>
        /// These typed dates sit outside every region, next to the string forms GM54_ORDATE and
        /// GM54_PADATE declared earlier.
        /// </summary>
        DateTime? GM54_ORDERDATE { get; set; }
        DateTime? GM54_PAYMENTDATE { get; set; }

        DateTime? GM54_LASTUPDATEWSDATE { get; set; }


    }
}
