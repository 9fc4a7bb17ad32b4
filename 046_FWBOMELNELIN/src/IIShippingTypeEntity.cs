/*
 * Declares the COM dispatch contract for a shipping type, made of an int Code and a string Name.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN

{
    [Guid("e9885f1f-46ce-4b1b-b358-6c792389dd00")]
    public interface IIShippingTypeEntity
    {
        [DispId(1)]
        int Code { get; set; }
        [DispId(2)]
        string Name { get; set; }



    }
}
