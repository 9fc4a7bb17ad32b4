using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    /// <summary>
    /// One row for a COM caller: the column values by column key.
    /// </summary>
    [ComVisible(true)]
    [Guid("f0866bd4-32c2-408c-898d-302c10fb0839")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("ZENVOLIN.csListCols")]
    public class csListCols : IcsListCols
    {
        private readonly Dictionary<string, string> _cols = new Dictionary<string, string>();

        public void Add(string key, string value)
        {
            _cols.Add(key, value);
        }

        public int countCols()
        {
            return _cols.Count;
        }

        /// <summary>
        /// Null for a key that was not added.
        /// </summary>
        public string getCol(string key)
        {
            string value;
            return _cols.TryGetValue(key, out value) ? value : null;
        }
    }

    /// <summary>
    /// The rows for a COM caller, by position from 0.
    /// </summary>
    [ComVisible(true)]
    [Guid("093a40a4-f5f1-4dc0-a941-940580f58ce4")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("ZENVOLIN.csListRows")]
    public class csListRows : IcsListRows
    {
        private readonly List<csListCols> _rows = new List<csListCols>();

        public void Add(csListCols value)
        {
            _rows.Add(value);
        }

        public int countRows()
        {
            return _rows.Count;
        }

        public csListCols getRow(int idx)
        {
            return _rows[idx];
        }
    }
}
