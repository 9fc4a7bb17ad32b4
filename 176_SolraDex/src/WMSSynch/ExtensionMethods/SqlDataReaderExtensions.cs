using System;
using System.Data.SqlClient;

namespace WMSSynch.ExtensionMethods
{
    /// <summary>
    /// Reads a column by name, giving null for DBNull, and narrows the ERP's numeric columns to short.
    /// </summary>
    public static class SqlDataReaderExtensions
    {
        public static string NullableGetString(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? null : reader.GetString(i);
        }

        public static DateTime? NullableGetDateTime(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (DateTime?)null : reader.GetDateTime(i);
        }

        public static Guid? NullableGetGuid(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (Guid?)null : reader.GetGuid(i);
        }

        public static decimal? NullableGetDecimal(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (decimal?)null : reader.GetDecimal(i);
        }

        public static short? NullableGetInt16(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (short?)null : reader.GetInt16(i);
        }

        public static short? NullableGetShortFromDecimal(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (short?)null : Convert.ToInt16(reader.GetDecimal(i));
        }

        public static short? NullableGetShortFromByte(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (short?)null : reader.GetByte(i);
        }

        public static short? NullableGetShortFromInt32(this SqlDataReader reader, string column)
        {
            int i = reader.GetOrdinal(column);
            return reader.IsDBNull(i) ? (short?)null : Convert.ToInt16(reader.GetInt32(i));
        }
    }
}
