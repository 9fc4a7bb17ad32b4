/*
 * Bare result with just an integer retcod and a message, returned to COM where no object comes
 * back.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("D70385A7-1E56-4298-A6C4-29976607FBF3")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseMessage : Interfaces.IResponseMessage
    {

        public int retcod { get; set; }
        public string message { get; set; }
    }
}
