/*
 * One downloaded movement record. Its identifiers, date and type are kept as strings, the whole
 * record text is in RecordFull, and a separate IHUBDecoded object holds its readable fields.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("4b3a02a9-750e-42e1-8b4f-6032c6a5de8f")]
    public interface IHUBRecord
    {
        [DispId(1)]
        String Data { get; set; }

        [DispId(2)]
        IHUBDecoded Decoded { get; set; }

        [DispId(3)]
        String Id { get; set; }

        [DispId(4)]
        String IdContesto { get; set; }

        [DispId(5)]
        String Progressivo { get; set; }

        [DispId(6)]
        String Tipo { get; set; }

        [DispId(7)]
        String RecordFull { get; set; }
    }
}
