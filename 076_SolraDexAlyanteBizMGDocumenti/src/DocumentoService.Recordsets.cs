namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using System.Text.RegularExpressions;
    using SolraDex.Alyante.MG_Documenti;

    /// <summary>
    /// The recordsets DocumentoService keeps for one document: for each the table of its rows, the
    /// prefix of its columns, its key columns (besides company and registration number), whether its
    /// rows belong to a line (by PROGRIGA) and the progressive that numbers its rows.
    /// </summary>
    internal sealed class DocumentoRecordsetInfo
    {
        private static readonly Dictionary<RecordsetType, DocumentoRecordsetInfo> All = new[]
        {
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestata, "DO11_DOCTESTATA", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaRif, "DO12_DOCTESTARIF", false, "PROGRIF", "INDTIPODOC", "INDSTIPODOC"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTotali, "DO13_DOCTOTALI", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocDatiAcc, "DO14_DOCDATIACC", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaPers, "DO17_DOCTESTAPERS", false, "PROG"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTesOrd, "DO18_DOCTESORD", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaEst, "DO20_DOCTESTAEST", false, "PROG"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaProv, "DO21_DOCTESTAPROV", false, null, "IDAGENTE_MG17"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaRatei, "DO23_DOCTESTARATEI", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTestaProge, "DO24_DOCTESTAPROGE", false, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocTesAgenti, "DO29_DOCTESAGENTI", false, null, "IDAGENTE_MG17"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpo, "DO30_DOCCORPO", false, null, "PROGRIGA"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoOrd, "DO31_DOCCORPOORD", true, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoProv, "DO32_DOCCORPOPROV", true, null, "IDAGENTE_MG17"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoRif, "DO33_DOCCORPORIF", true, "PROGRIF"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoPers, "DO35_DOCCORPOPERS", true, "PROG"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoEst, "DO36_DOCCORPOEST", true, "PROG"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoProge, "DO41_DOCCORPOPROGE", true, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoRatei, "DO42_DOCCORPORATEI", true, null),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoLot, "DO52_DOCCORPOLOT", true, "PROG", "PROG_MG4F"),
            new DocumentoRecordsetInfo(RecordsetType.RstDocCorpoCoin, "DO53_DOCCORPOCOIN", true, null),
        }.ToDictionary(i => i.Type);

        private DocumentoRecordsetInfo(RecordsetType type, string table, bool perLine, string progressive, params string[] keys)
        {
            Type = type;
            Table = table;
            Prefix = table.Substring(0, 4);
            PerLine = perLine;
            Progressive = progressive == null ? null : Prefix + "_" + progressive;
            var allKeys = new List<string> { Prefix + "_DITTA_CG18", Prefix + "_NUMREG_CO99" };
            if (perLine) allKeys.Add(Prefix + "_PROGRIGA");
            if (Progressive != null) allKeys.Add(Progressive);
            allKeys.AddRange(keys.Select(k => Prefix + "_" + k));
            Keys = allKeys.ToArray();
        }

        public RecordsetType Type { get; private set; }

        public string Table { get; private set; }

        public string Prefix { get; private set; }

        /// <summary>The rows belong to a line of the document, through their PROGRIGA.</summary>
        public bool PerLine { get; private set; }

        public string Progressive { get; private set; }

        public string[] Keys { get; private set; }

        public string Ditta { get { return Prefix + "_DITTA_CG18"; } }

        public string NumReg { get { return Prefix + "_NUMREG_CO99"; } }

        public string ProgRiga { get { return Prefix + "_PROGRIGA"; } }

        public static IEnumerable<DocumentoRecordsetInfo> Each { get { return All.Values; } }

        public static DocumentoRecordsetInfo Of(RecordsetType type)
        {
            DocumentoRecordsetInfo info;
            if (!All.TryGetValue(type, out info))
            {
                throw new NotSupportedException(string.Format("Recordset '{0}' is not kept by the document service", type));
            }
            return info;
        }
    }

    internal enum DocumentoRowState
    {
        Unchanged,
        New,
        Modified,
        Deleted
    }

    /// <summary>
    /// A row of a recordset: its fields by column name, the columns changed since it was read and
    /// its state.
    /// </summary>
    internal sealed class DocumentoRow
    {
        public readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public readonly HashSet<string> Changed = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        public DocumentoRowState State;

        public object this[string field]
        {
            get
            {
                object value;
                return Values.TryGetValue(field, out value) ? value : null;
            }
            set
            {
                Values[field] = Normalize(value);
                Changed.Add(field);
                if (State == DocumentoRowState.Unchanged) State = DocumentoRowState.Modified;
            }
        }

        /// <summary>
        /// Numbers are kept as decimals, as the recordsets of the database hand them over.
        /// </summary>
        private static object Normalize(object value)
        {
            if (value == null || value is DBNull) return null;
            if (value is byte || value is sbyte || value is short || value is ushort || value is int || value is uint
                || value is long || value is ulong || value is float || value is double)
            {
                return Convert.ToDecimal(value, CultureInfo.InvariantCulture);
            }
            return value;
        }
    }

    /// <summary>
    /// The rows of one recordset with its current row and its filters: the filter of the current
    /// line (for the recordsets of the lines) and the one a caller sets.
    /// </summary>
    internal sealed class DocumentoRecordset
    {
        private static readonly Regex Condition = new Regex(@"^\s*\[?(\w+)\]?\s*(<>|<=|>=|=|<|>)\s*(.*?)\s*$");

        private Func<DocumentoRow, bool> _filter = r => true;
        private object _line;

        public DocumentoRecordset(DocumentoRecordsetInfo info)
        {
            Info = info;
            Rows = new List<DocumentoRow>();
        }

        public DocumentoRecordsetInfo Info { get; private set; }

        public List<DocumentoRow> Rows { get; private set; }

        public DocumentoRow Current { get; set; }

        /// <summary>The rows a caller sees: not deleted, of the current line, through the filter.</summary>
        public IEnumerable<DocumentoRow> Visible
        {
            get
            {
                return Rows.Where(r => r.State != DocumentoRowState.Deleted
                                       && (_line == null || Equal(r[Info.ProgRiga], _line))
                                       && _filter(r));
            }
        }

        /// <summary>Shows only the rows of the line (null: of every line); the current row is the first.</summary>
        public void FilterLine(object progRiga)
        {
            _line = progRiga;
            Current = Visible.FirstOrDefault();
        }

        public void Filter(string criteria)
        {
            _filter = Parse(criteria);
            Current = Visible.FirstOrDefault();
        }

        public void ResetFilter()
        {
            _filter = r => true;
            if (Current == null || !Visible.Contains(Current)) Current = Visible.FirstOrDefault();
        }

        public DocumentoRow Find(string criteria)
        {
            var match = Parse(criteria);
            return Visible.FirstOrDefault(match);
        }

        public DocumentoRow Add()
        {
            var row = new DocumentoRow { State = DocumentoRowState.New };
            Rows.Add(row);
            Current = row;
            return row;
        }

        public void Delete(DocumentoRow row)
        {
            if (row.State == DocumentoRowState.New) Rows.Remove(row);
            else row.State = DocumentoRowState.Deleted;
            if (Current == row) Current = Visible.FirstOrDefault();
        }

        /// <summary>The next free progressive of the rows (of the current line, for line rows).</summary>
        public decimal Next(string field)
        {
            var rows = Rows.Where(r => _line == null || Equal(r[Info.ProgRiga], _line)).Select(r => r[field]).Where(v => v != null);
            return rows.Select(v => Convert.ToDecimal(v, CultureInfo.InvariantCulture)).DefaultIfEmpty(0m).Max() + 1;
        }

        /// <summary>
        /// A filter of the recordset: conditions "FIELD op value" joined by AND, with op one of =,
        /// &lt;&gt;, &lt;, &gt;, &lt;=, &gt;= and the value a number or a text (quoted or not; empty for the empty text).
        /// </summary>
        public static Func<DocumentoRow, bool> Parse(string criteria)
        {
            if (string.IsNullOrWhiteSpace(criteria)) return r => true;
            var conditions = Regex.Split(criteria, @"\s+AND\s+", RegexOptions.IgnoreCase)
                .Where(c => !string.IsNullOrWhiteSpace(c))
                .Select(c =>
                {
                    var m = Condition.Match(c);
                    if (!m.Success) throw new ArgumentException(string.Format("Invalid recordset criteria '{0}'", criteria), "criteria");
                    var field = m.Groups[1].Value;
                    var op = m.Groups[2].Value;
                    var text = m.Groups[3].Value;
                    if (text.Length >= 2 && text.StartsWith("'") && text.EndsWith("'")) text = text.Substring(1, text.Length - 2).Replace("''", "'");
                    return (Func<DocumentoRow, bool>)(r => Compare(r[field], op, text));
                })
                .ToList();
            return r => conditions.All(c => c(r));
        }

        private static bool Compare(object value, string op, string text)
        {
            int comparison;
            decimal left, right;
            if (value != null && !(value is string) && decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, out right)
                && TryDecimal(value, out left))
            {
                comparison = left.CompareTo(right);
            }
            else
            {
                var s = value == null ? string.Empty : Convert.ToString(value, CultureInfo.InvariantCulture).Trim();
                comparison = string.Compare(s, text.Trim(), StringComparison.OrdinalIgnoreCase);
            }
            switch (op)
            {
                case "=": return comparison == 0;
                case "<>": return comparison != 0;
                case "<": return comparison < 0;
                case ">": return comparison > 0;
                case "<=": return comparison <= 0;
                default: return comparison >= 0;
            }
        }

        private static bool TryDecimal(object value, out decimal result)
        {
            try
            {
                result = Convert.ToDecimal(value, CultureInfo.InvariantCulture);
                return true;
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException)
            {
                result = 0;
                return false;
            }
        }

        public static bool Equal(object a, object b)
        {
            decimal x, y;
            if (a != null && b != null && TryDecimal(a, out x) && TryDecimal(b, out y)) return x == y;
            return Equals(a, b);
        }
    }
}
