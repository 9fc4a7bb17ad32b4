using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    /// <summary>
    /// A column of an export, as the COM caller describes it.
    /// </summary>
    [ComVisible(true)]
    [Guid("3e08bfaf-9d04-4726-81ee-4f99d6b14160")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("ZENVOLIN.Field")]
    public class Field : IField
    {
        public CellType Type { get; set; }
        public string Title { get; set; }
        public int Width { get; set; }
        public string Format { get; set; }
        public Align HeaderAlign { get; set; }
        public string FooterFormat { get; set; }
    }

    /// <summary>
    /// The columns of an export in their order (positions from 0); Footer marks the last record
    /// as the totals row.
    /// </summary>
    [ComVisible(true)]
    [Guid("7ee0fbcf-b1cb-4c4b-a01d-7e1eacf6f415")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("ZENVOLIN.Fields")]
    public class Fields : IFields
    {
        private readonly List<IField> _fields = new List<IField>();

        public void Add(IField value)
        {
            _fields.Add(value);
        }

        public int Count()
        {
            return _fields.Count;
        }

        public IField GetFieldByPosition(int index)
        {
            return _fields[index];
        }

        public bool Footer { get; set; }
    }
}
