/*
 * Returns server details to COM as an IServerInfo in info, alongside the retcod and message shared
 * by the other response classes.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("ABF820F9-C1AF-4260-8677-F8ECD40E4477")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseServerInfo : Interfaces.IResponseServerInfo
    {

        public int retcod { get; set; }
        public string message { get; set; }
        public Interfaces.IServerInfo info { get; set; }
    }
}
