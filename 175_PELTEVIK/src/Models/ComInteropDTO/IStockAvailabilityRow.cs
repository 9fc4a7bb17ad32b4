/*
 * Declares an IDispatch-only COM interface for one stock availability row. The row holds item
 * identifiers such as part, config, lot and serial, project and work-order references, and
 * production attributes. It also holds customer/supplier, registration and phase data, five
 * persfield strings, and the warehouse, container and location. Two sets of quantities,
 * singleResult and typeop complete the row.
 */
using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IStockAvailabilityRow
    {
        double company { get; set; }
        string part { get; set; }
        string config { get; set; }
        string lot { get; set; }
        string sn { get; set; }
        string project { get; set; }
        string sproject { get; set; }
        string node { get; set; }
        string workorder { get; set; }
        string sworkorder { get; set; }
        string season { get; set; }
        string line { get; set; }
        string bath { get; set; }
        string piece { get; set; }
        double pieceheight { get; set; }
        /// <summary>
        /// cstype is short, custsupp is int and company is double, so values cross COM as VT_I2,
        /// VT_I4 and VT_R8.
        /// </summary>
        short cstype { get; set; }
        int custsupp { get; set; }
        string regnr { get; set; }
        int progrow { get; set; }
        int progsubrow { get; set; }
        string regnrgen { get; set; }
        double phasecode { get; set; }
        string persfield1 { get; set; }
        string persfield2 { get; set; }
        string persfield3 { get; set; }
        string persfield4 { get; set; }
        string persfield5 { get; set; }
        string warehouse { get; set; }
        string container { get; set; }
        string location { get; set; }
        string um1 { get; set; }
        /// <summary>
        /// qty1 and qty2 sit beside um1 and um2, while wmsQty1 and wmsQty2 form a second, separate
        /// pair of double quantities.
        /// </summary>
        double qty1 { get; set; }
        string um2 { get; set; }
        double qty2 { get; set; }
        /// <summary>
        /// singleResult is a plain string, and the interface fixes no set of values for it.
        /// </summary>
        string singleResult { get; set; }
        double wmsQty1 { get; set; }
        double wmsQty2 { get; set; }
        string typeop { get; set; }
    }
}
