/*
 * Professional's account data, returned by LeggiProfessionista inside IHUBProfessionistaOut. It
 * holds identity strings, two activation flags, two licence counters, and untyped collections of
 * licences and companies.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("fd9ff3a9-3323-4ce7-8e3e-cb8121b3e43e")]
    public interface IHUBProfessionista
    {
        [DispId(1)]
        String Ragsoc { get; set; }

        [DispId(2)]
        String AggiornatoIl { get; set; }

        [DispId(3)]
        Boolean AttivoSOLBERO { get; set; }

        [DispId(4)]
        Boolean AttivoTS { get; set; }

        [DispId(5)]
        String CodiceFiscaleOPiva { get; set; }

        [DispId(6)]
        String EMail { get; set; }

        [DispId(7)]
        String IdPostazione { get; set; }

        [DispId(8)]
        String Rivenditore { get; set; }

        /// <summary>
        /// This is the SubId that the Initialize nonce is documented to be filled with.
        /// </summary>
        [DispId(9)]
        String SubId { get; set; }

        [DispId(10)]
        IEnumerable Licenze { get; set; }

        [DispId(11)]
        IEnumerable Aziende { get; set; }

        /// <summary>
        /// MaxLicenze and LibereLicenze are Int16, so each holds at most 32767.
        /// </summary>
        [DispId(12)]
        Int16 MaxLicenze { get; set; }

        [DispId(13)]
        Int16 LibereLicenze { get; set; }
    }
}
