/*
 * Declares an IDispatch-only COM interface for one production operation row. It carries
 * identifiers, a phase and previous phase, operation data for load and unload, part and lot
 * details, two quantities, project and work-order references and five perskey strings.
 * IProductionOperation collects these rows through Add.
 */
using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProductionOperationRow
    {
        /// <summary>
        /// IDispatch clients bind to these members by name, so renaming any of them breaks existing
        /// late-bound callers.
        /// </summary>
        int type { get; set;}
        string regnr {get; set;}
        string regnrgen {get; set;}
        int progrow {get; set;}
        int progsubrow {get; set;}
        /// <summary>
        /// Phase codes, company, quantities and pieceheight are double, while type, progrow,
        /// progsubrow and islastphase are int, so COM clients see them as VT_R8 and VT_I4
        /// respectively.
        /// </summary>
        double phasecode {get; set; }
        /// <summary>
        /// islastphase is an int rather than a bool, so any integer is accepted.
        /// </summary>
        int islastphase {get; set; }
        string typeop {get; set;}
        string container {get; set; }
        string location {get; set; }
        double prevphasecode {get; set; }
        /// <summary>
        /// unloadtypeop, unloadcontainer and unloadlocation parallel typeop, container and location
        /// field for field.
        /// </summary>
        string unloadtypeop {get; set; }
        string unloadcontainer {get; set; }
        string unloadlocation {get; set; }
        double company {get; set; }
        string part {get; set; }
        string partconfig {get; set; }
        string lot {get; set; }
        string sn {get; set; }
        double qty1 {get; set; }
        double qty2 {get; set; }
        string project {get; set; }
        string sproject {get; set; }
        string node {get; set; }
        string workorder {get; set; }
        string sworkorder {get; set; }
        string bath {get; set; }
        string line {get; set; }
        string season {get; set; }
        string piece {get; set; }
        double pieceheight {get; set; }
        string perskey1 {get; set; }
        string perskey2 {get; set; }
        string perskey3 {get; set; }
        string perskey4 {get; set; }
        string perskey5 {get; set; }
        string warehouse {get; set; } 
    }
}
