// Missing own interface, written from its class: what COM callers see of PDFContractReceipt.
using System;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true), Guid("70262F28-10A4-4409-BA69-381D60A680A3"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IPDFContractReceipt
    {
        string GetEndUserContractReceipt(string user, bool isContractAccepted);
        string GetEndUserContractReceipt(DateTime dayAndTime, string user, bool isContractAccepted);
        void WritePDFFile(string pdfContentBase64, string pathFile);
    }
}
