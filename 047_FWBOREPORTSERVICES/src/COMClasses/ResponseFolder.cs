/*
 * Pairs an integer retcod and a message with an IFolder; ClassInterfaceType.None means COM callers
 * reach them only via IResponseFolder.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("EF132A51-E6DE-49AC-85DE-C09F62FA3057")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseFolder : Interfaces.IResponseFolder
    {

        public int retcod { get; set; }
        public string message { get; set; }
        public Interfaces.IFolder folder { get; set; }
    }
}
