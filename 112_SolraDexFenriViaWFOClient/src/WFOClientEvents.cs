/*
 * Declares the COM dispatch event interface through which clients receive WFOClient's NewMessage
 * notifications.
 */
using System;
using System.Runtime.InteropServices;

namespace SolraDex.FenriVia.WFO.Client
{
    [Guid("b47c711c-624b-4394-b0cf-83e9d437a966")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface WFOClientEvents
    {
        [DispId(14)]
        void NewMessage(string text, Boolean isError = false);
    }
}
