/*
 * Declares the COM entry point that connects with an API key, and the envelope it returns, whose
 * Data is a string instead of the number or list that the other envelopes carry.
 */
using System;
using System.Runtime.InteropServices;

namespace DorviTia
{
    [ComVisible(true)]
    [Guid("2665fb17-ea91-44e8-bc83-79677c44feab")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]

    public interface IInizialize
    {
        [DispId(1)]
        IInizializeResponse ConnectByApiKey(string apiKey);
    }

    [ComVisible(true)]
    [Guid("080aa838-5823-4489-b349-24b660463698")]    
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IInizializeResponse
    {
        [DispId(1)]
        int Status { get; set; }

        [DispId(2)]
        string Message { get; set; }

        [DispId(3)]
        string Data { get; set; }
    }
}
