/*
 * Holds an integer retcod, a message and an IFile for COM callers, which see them only through
 * IResponseFile.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("7136D887-456D-4AC8-A787-AC19F8FC923D")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseFile : Interfaces.IResponseFile
    {

        public int retcod { get; set; }
        public string message { get; set; }
        public Interfaces.IFile file { get; set; }
    }
}
