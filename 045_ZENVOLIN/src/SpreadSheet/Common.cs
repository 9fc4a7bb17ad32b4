/*
 * Turns a one-based column number into spreadsheet column letters; zero or less yields an empty
 * string.
 */
using System;

namespace ZENVOLIN.SpreadSheet
{
    class Common
    {

        internal static String GetExcelColumnName(int columnNumber)
        {
            int dividend = columnNumber;
            String columnName = String.Empty;
            int modulo;

            while (dividend > 0)
            {
                // For 28: modulo 1 prepends B, dividend becomes 1, then modulo 0 prepends A,
                // giving AB.
                modulo = (dividend - 1) % 26;
                columnName = Convert.ToChar(65 + modulo).ToString() + columnName;
                dividend = (dividend - modulo) / 26;
            }

            return columnName;
        }
    }
}
