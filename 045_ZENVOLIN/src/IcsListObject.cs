/*
 * Declares two dual COM interfaces: columns map string keys to string values, and rows hold column
 * sets read back by integer index.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("e6fda17e-3f0e-446e-9e88-b5f5f1da748e")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IcsListCols
    {
        void Add(string key, string value);
        int countCols();
        string getCol(string key);
    }

    [ComVisible(true)]
    [Guid("0498c664-932c-4685-8aa0-2eb1fc87cd8f")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IcsListRows
    {
        /// <summary>
        /// Rows take and return the concrete csListCols class, not IcsListCols.
        /// </summary>
        void Add(csListCols value);
        int countRows();
        csListCols getRow(int idx);
    }
}
