// Stand-in for the Dapper.Contrib package, which no registry serves: the [Table] attribute
// (it names the table that a row class maps to, see SqlMapperExtensions.Insert).
using System;

namespace Dapper.Contrib.Extensions
{
    /// <summary>
    /// Names the database table of a row class.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class TableAttribute : Attribute
    {
        public TableAttribute(string tableName)
        {
            Name = tableName;
        }

        public string Name { get; set; }
    }
}
