// Stand-in for ADO's Command (ProgId ADODB.Command) as the COM stand-ins of the Jalvotro services use it on
// the connection they are handed: a command text with "?" placeholders, its parameters appended in order
// (CreateParameter), run on the open Connection through SqlClient as named parameters.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using System.Text;

namespace ADODB
{
    public enum ParameterDirectionEnum
    {
        adParamInput = 1,
    }

    public class Parameter
    {
        public string Name { get; set; }
        public DataTypeEnum Type { get; set; }
        public ParameterDirectionEnum Direction { get; set; } = ParameterDirectionEnum.adParamInput;
        public int Size { get; set; }
        public object Value { get; set; }
    }

    public class Parameters : IEnumerable
    {
        private readonly List<Parameter> _items = new List<Parameter>();

        public int Count => _items.Count;

        public Parameter this[int index] => _items[index];

        public void Append(Parameter parameter) => _items.Add(parameter);

        public IEnumerator GetEnumerator() => _items.GetEnumerator();
    }

    [ProgId("ADODB.Command")]
    public class Command
    {
        public Connection ActiveConnection { get; set; }

        public string CommandText { get; set; }

        public Parameters Parameters { get; } = new Parameters();

        public Parameter CreateParameter(string Name, DataTypeEnum Type, ParameterDirectionEnum Direction, int Size, object Value)
        {
            return new Parameter { Name = Name, Type = Type, Direction = Direction, Size = Size, Value = Value };
        }

        public Recordset Execute() => Execute(out _);

        /// <summary>Runs the command; RecordsAffected is the number of rows that it changed.</summary>
        public Recordset Execute(out object RecordsAffected)
        {
            if (ActiveConnection == null)
            {
                throw new COMException("The connection cannot be used to perform this operation.", unchecked((int)0x800A0E7D));
            }
            using (var command = new SqlCommand(Placeholders(CommandText)))
            {
                for (var i = 0; i < Parameters.Count; i++)
                {
                    command.Parameters.AddWithValue("@p" + i, Parameters[i].Value ?? DBNull.Value);
                }
                var recordset = ActiveConnection.Run(command, out var affected);
                RecordsAffected = affected;
                return recordset;
            }
        }

        /// <summary>The "?" outside quoted text become @p0, @p1, ... in order.</summary>
        private static string Placeholders(string text)
        {
            var sql = new StringBuilder();
            var quoted = false;
            var next = 0;
            foreach (var c in text ?? "")
            {
                if (c == '\'') quoted = !quoted;
                if (c == '?' && !quoted) sql.Append("@p").Append(next++);
                else sql.Append(c);
            }
            return sql.ToString();
        }
    }
}
