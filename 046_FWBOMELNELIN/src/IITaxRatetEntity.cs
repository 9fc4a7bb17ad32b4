/*
 * Declares the COM dispatch contract for a tax rate entry. It has the same Code and Name shape as
 * a shipping type, plus a numeric Value.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    [Guid("0bb484d2-da50-417b-9639-265745386bd9")]
    public interface IITaxRatetEntity
    {
    
        // **************
        //  EntityPropertyid Code
        // **************
        [DispId(1)]
        int Code { get; set; }



        // **************
        //  EntityPropertyid Name
        // **************
        [DispId(2)]
        string Name { get; set; }



        // **************
        //  EntityPropertyid Value
        // **************
        [DispId(3)]
        double Value { get; set; }



    }
}
