/*
 * Declares a dual COM interface for a collection of fields, read by position and counted, plus a
 * footer flag callers read and set.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("c0b2939a-1210-4865-9df6-21cce53b5780")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IFields
    {
        [DispId(1)]
        void Add(IField value);
        [DispId(2)]
        int Count();
        [DispId(3)]
        IField GetFieldByPosition(int index);
        [DispId(4)]
        bool Footer { get; set; }
    }
}
