/*
 * Readable fields decoded from one downloaded movement and reached through IHUBRecord.Decoded;
 * each field, including the IBAN and tax code, is a settable string.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("ea208b1c-39e4-4f0f-bce2-d40dd25f1647")]
    public interface IHUBDecoded
    {
        [DispId(1)]
        String DescrizioneMovimento { get; set; }

        [DispId(2)]
        String Iban { get; set; }

        [DispId(3)]
        String PIVAoCF { get; set; }

        [DispId(4)]
        String RagioneSociale { get; set; }
    }
}
