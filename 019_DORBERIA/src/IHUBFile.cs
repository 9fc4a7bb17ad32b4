/*
 * Three settable strings that tie a SIA code to a tax code or VAT number, all exposed to COM with
 * fixed DispIds.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("5c0adcab-7566-49b5-894e-0db2fd252e58")]
    public interface IHUBFile
    {
        [DispId(1)]
        String CodiceFiscaleOPIva { get; set; }

        [DispId(2)]
        String CodiceFiscaleOPIvaSia { get; set; }

        [DispId(3)]
        String Sia { get; set; }
    }
}
