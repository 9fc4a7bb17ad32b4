// Stand-in for the Dapper.Contrib package, which no registry serves: Insert, the member that
// 046_FWBOMELNELIN calls. It writes one row into the table that the class's [Table] names (else
// the class name), one column per public property of the same name, through Dapper.
using System;
using System.Data;
using System.Linq;
using System.Reflection;

namespace Dapper.Contrib.Extensions
{
    public static class SqlMapperExtensions
    {
        /// <summary>Inserts the row; returns the number of rows written.</summary>
        public static long Insert<T>(this IDbConnection connection, T entityToInsert, IDbTransaction transaction = null, int? commandTimeout = null) where T : class
        {
            Type type = typeof(T);
            TableAttribute table = (TableAttribute)type.GetCustomAttributes(typeof(TableAttribute), true).FirstOrDefault();
            string[] columns = type.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.CanRead && p.GetIndexParameters().Length == 0)
                .Select(p => p.Name).ToArray();
            string sql = "INSERT INTO " + (table != null ? table.Name : type.Name) + " (" + String.Join(", ", columns) + ") VALUES ("
                + String.Join(", ", columns.Select(c => "@" + c)) + ")";
            return connection.Execute(sql, entityToInsert, transaction, commandTimeout);
        }
    }
}
