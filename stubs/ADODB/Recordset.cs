// Stand-in for ADO's COM classes ADODB.Recordset and ADODB.Connection, found by their ProgIds
// (COMWrapper.CreateInstance / CreateObject). Written from the callers in this tree (137's IRecordset,
// IField, IFields and IConnection, 133's recordset contents): a disconnected, in-memory recordset with
// its field list (Fields.Append), rows (AddNew / Update), a cursor (MoveFirst, MoveNext, EOF, Bookmark),
// clones sharing the rows with their own cursor, and GetRows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace ADODB
{
    /// <summary>
    /// ADO field types (the values of the ADO enumeration) that the stand-in's fields carry.
    /// </summary>
    public enum DataTypeEnum
    {
        adEmpty = 0,
        adSmallInt = 2,
        adInteger = 3,
        adDouble = 5,
        adCurrency = 6,
        adDate = 7,
        adBoolean = 11,
        adDecimal = 14,
        adBigInt = 20,
        adVarChar = 200,
        adVarWChar = 202,
    }

    [ProgId("ADODB.Connection")]
    public partial class Connection
    {
        public string ConnectionString { get; set; }
    }

    [ProgId("ADODB.Recordset")]
    public class Recordset
    {
        private readonly RecordsetData _data;
        private int _position;

        public Recordset()
            : this(new RecordsetData())
        {
        }

        private Recordset(RecordsetData data)
        {
            _data = data;
            Fields = new Fields(this, data);
        }

        public Fields Fields { get; }

        public int RecordCount => _data.Rows.Count;

        public bool EOF => _position >= _data.Rows.Count;

        public bool BOF => _position < 0 || _data.Rows.Count == 0;

        /// <summary>
        /// The position of the current record.
        /// </summary>
        public object Bookmark
        {
            get => _position;
            set
            {
                var position = Convert.ToInt32(value);
                if (position < 0 || position >= _data.Rows.Count)
                {
                    throw new COMException("Bookmark is not valid", unchecked((int)0x800A0BCD));
                }
                _position = position;
            }
        }

        internal object[] CurrentRow
        {
            get
            {
                if (EOF || _position < 0)
                {
                    throw new COMException("Either BOF or EOF is True, or the current record has been deleted", unchecked((int)0x800A0BCD));
                }
                return _data.Rows[_position];
            }
        }

        public void Open()
        {
            _position = 0;
        }

        public void Close()
        {
        }

        public void AddNew()
        {
            _data.Rows.Add(new object[_data.Columns.Count]);
            _position = _data.Rows.Count - 1;
        }

        public void Update()
        {
        }

        public void MoveFirst() => _position = 0;

        public void MoveNext()
        {
            if (EOF)
            {
                throw new COMException("Either BOF or EOF is True", unchecked((int)0x800A0BCD));
            }
            _position++;
        }

        /// <summary>
        /// A recordset over the same records with its own cursor, on the first record.
        /// </summary>
        public Recordset Clone() => new Recordset(_data);

        /// <summary>
        /// The records from the current one to the end as an array [field, record]; the cursor ends
        /// at EOF.
        /// </summary>
        public object GetRows()
        {
            var rows = _data.Rows.Skip(Math.Max(_position, 0)).ToList();
            var result = new object[_data.Columns.Count, rows.Count];
            for (var r = 0; r < rows.Count; r++)
            {
                for (var c = 0; c < _data.Columns.Count; c++)
                {
                    result[c, r] = rows[r][c];
                }
            }
            _position = _data.Rows.Count;
            return result;
        }
    }

    internal class RecordsetData
    {
        public readonly List<(string Name, DataTypeEnum Type)> Columns = new List<(string, DataTypeEnum)>();
        public readonly List<object[]> Rows = new List<object[]>();
    }

    public class Fields : IEnumerable
    {
        private readonly Recordset _recordset;
        private readonly RecordsetData _data;

        internal Fields(Recordset recordset, RecordsetData data)
        {
            _recordset = recordset;
            _data = data;
        }

        public int Count => _data.Columns.Count;

        public void Append(string name, DataTypeEnum type)
        {
            if (_data.Rows.Count > 0)
            {
                throw new COMException("Operation is not allowed in this context", unchecked((int)0x800A0E78));
            }
            _data.Columns.Add((name, type));
        }

        /// <summary>
        /// A field by position or by name (case-insensitive, as in ADO).
        /// </summary>
        public Field this[object index]
        {
            get
            {
                int position;
                if (index is string name)
                {
                    position = _data.Columns.FindIndex(c => String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
                }
                else
                {
                    position = Convert.ToInt32(index);
                }
                if (position < 0 || position >= _data.Columns.Count)
                {
                    throw new COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", unchecked((int)0x800A0CC1));
                }
                return new Field(_recordset, position, _data.Columns[position].Name, _data.Columns[position].Type);
            }
        }

        public IEnumerator GetEnumerator()
        {
            for (var i = 0; i < _data.Columns.Count; i++)
            {
                yield return this[i];
            }
        }
    }

    public class Field
    {
        private readonly Recordset _recordset;
        private readonly int _position;

        internal Field(Recordset recordset, int position, string name, DataTypeEnum type)
        {
            _recordset = recordset;
            _position = position;
            Name = name;
            Type = type;
        }

        public string Name { get; }

        public DataTypeEnum Type { get; }

        /// <summary>
        /// The value in the current record (DBNull when none was set).
        /// </summary>
        public object Value
        {
            get => _recordset.CurrentRow[_position] ?? DBNull.Value;
            set => _recordset.CurrentRow[_position] = value;
        }
    }
}
