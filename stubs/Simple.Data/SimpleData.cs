// Stand-in for Simple.Data and its InMemoryAdapter, written from the callers in this tree: a
// dynamic database of named tables kept in memory. Tables answer All, Insert (objects, lists or
// named values), Update by key column, FindBy/FindAllBy/DeleteBy column combinations, DeleteAll and
// FindAll(expression); queries sort with OrderByX and materialize with ToList / ToList<T>; records
// convert to any class by property name. A transaction restores the tables when it is disposed
// without Commit.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Dynamic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Threading;

namespace Simple.Data
{
    public class InMemoryAdapter
    {
        internal readonly object Lock = new object();
        internal readonly Dictionary<string, List<Dictionary<string, object>>> Tables =
            new Dictionary<string, List<Dictionary<string, object>>>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, string> KeyColumns = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        internal readonly SemaphoreSlim TransactionGate = new SemaphoreSlim(1, 1);

        public InMemoryAdapter()
        {
            Join = new JoinConfig();
        }

        /// <summary>Master/detail links between tables.</summary>
        public JoinConfig Join { get; private set; }

        public void SetKeyColumn(string tableName, string columnName)
        {
            KeyColumns[tableName] = columnName;
        }

        internal List<Dictionary<string, object>> Table(string name)
        {
            List<Dictionary<string, object>> rows;
            if (!Tables.TryGetValue(name, out rows)) Tables[name] = rows = new List<Dictionary<string, object>>();
            return rows;
        }

        public class JoinConfig
        {
            internal readonly List<Tuple<string, string, string, string>> Links = new List<Tuple<string, string, string, string>>();

            public JoinMaster Master(string tableName, string keyName)
            {
                return new JoinMaster(this, tableName, keyName);
            }
        }

        public class JoinMaster
        {
            private readonly JoinConfig _config;
            private readonly string _table;
            private readonly string _key;

            internal JoinMaster(JoinConfig config, string table, string key)
            {
                _config = config;
                _table = table;
                _key = key;
            }

            public JoinMaster Detail(string tableName, string foreignKeyName)
            {
                _config.Links.Add(Tuple.Create(_table, _key, tableName, foreignKeyName));
                return this;
            }
        }
    }

    public sealed class Database : DynamicObject
    {
        private static InMemoryAdapter _mockAdapter;
        private readonly InMemoryAdapter _adapter;
        private readonly Stack<SimpleTransaction> _transactions = new Stack<SimpleTransaction>();

        private Database(InMemoryAdapter adapter)
        {
            _adapter = adapter;
        }

        /// <summary>Every later Open returns a database over this adapter.</summary>
        public static void UseMockAdapter(InMemoryAdapter adapter)
        {
            _mockAdapter = adapter;
        }

        public static dynamic Open()
        {
            if (_mockAdapter == null) throw new InvalidOperationException("No adapter: call Database.UseMockAdapter first");
            return new Database(_mockAdapter);
        }

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = new Table(_adapter, binder.Name);
            return true;
        }

        /// <summary>Only one transaction runs at a time; others wait for it to end.</summary>
        public SimpleTransaction BeginTransaction()
        {
            _adapter.TransactionGate.Wait();
            var transaction = new SimpleTransaction(this, _adapter);
            lock (_transactions) _transactions.Push(transaction);
            return transaction;
        }

        /// <summary>Commits the innermost open transaction.</summary>
        public void Commit()
        {
            SimpleTransaction transaction;
            lock (_transactions)
            {
                if (_transactions.Count == 0) throw new InvalidOperationException("No open transaction");
                transaction = _transactions.Peek();
            }
            transaction.Commit();
        }

        internal void Ended(SimpleTransaction transaction)
        {
            lock (_transactions)
                if (_transactions.Count > 0 && _transactions.Peek() == transaction) _transactions.Pop();
        }
    }

    public sealed class SimpleTransaction : IDisposable
    {
        private readonly Database _database;
        private readonly InMemoryAdapter _adapter;
        private readonly Dictionary<string, List<Dictionary<string, object>>> _snapshot;
        private bool _committed;
        private bool _disposed;

        internal SimpleTransaction(Database database, InMemoryAdapter adapter)
        {
            _database = database;
            _adapter = adapter;
            lock (adapter.Lock)
                _snapshot = adapter.Tables.ToDictionary(t => t.Key, t => t.Value.Select(r => new Dictionary<string, object>(r, StringComparer.OrdinalIgnoreCase)).ToList(), StringComparer.OrdinalIgnoreCase);
        }

        public void Commit()
        {
            _committed = true;
        }

        public void Rollback()
        {
            lock (_adapter.Lock)
            {
                _adapter.Tables.Clear();
                foreach (var table in _snapshot) _adapter.Tables[table.Key] = table.Value;
            }
            _committed = true;
        }

        public void Dispose()
        {
            if (_disposed) return;
            _disposed = true;
            try
            {
                if (!_committed) Rollback();
            }
            finally
            {
                _database.Ended(this);
                _adapter.TransactionGate.Release();
            }
        }
    }

    public sealed class Table : DynamicObject
    {
        private readonly InMemoryAdapter _adapter;
        private readonly string _name;

        internal Table(InMemoryAdapter adapter, string name)
        {
            _adapter = adapter;
            _name = name;
        }

        /// <summary>A column, for expressions: db.Users.Name == "x".</summary>
        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = new ObjectReference(binder.Name);
            return true;
        }

        public SimpleQuery All()
        {
            return new SimpleQuery(_adapter, _name, row => true, null);
        }

        public SimpleQuery FindAll(SimpleExpression criteria)
        {
            if (criteria == null) throw new ArgumentNullException("criteria");
            return new SimpleQuery(_adapter, _name, criteria.Evaluate, null);
        }

        /// <summary>Inserts one object (returned as the stored record) or every item of a list.</summary>
        public object Insert(object item)
        {
            if (item == null) throw new ArgumentNullException("item");
            var items = item as IEnumerable;
            if (items != null && !(item is string) && !(item is IDictionary<string, object>))
                return items.Cast<object>().Select(InsertRow).ToList();
            return InsertRow(item);
        }

        private SimpleRecord InsertRow(object item)
        {
            var row = Records.ToRow(item);
            lock (_adapter.Lock) _adapter.Table(_name).Add(row);
            return new SimpleRecord(new Dictionary<string, object>(row, StringComparer.OrdinalIgnoreCase));
        }

        /// <summary>Replaces the values of the rows with the same key; returns how many.</summary>
        public int Update(object item)
        {
            if (item == null) throw new ArgumentNullException("item");
            string key;
            if (!_adapter.KeyColumns.TryGetValue(_name, out key)) throw new InvalidOperationException("No key column for table " + _name);
            var values = Records.ToRow(item);
            object keyValue;
            if (!values.TryGetValue(key, out keyValue)) throw new InvalidOperationException("The object has no " + key);
            int count = 0;
            lock (_adapter.Lock)
            {
                foreach (var row in _adapter.Table(_name).Where(r => Records.ValueEquals(Records.Get(r, key), keyValue)))
                {
                    foreach (var value in values) row[value.Key] = value.Value;
                    count++;
                }
            }
            return count;
        }

        public int DeleteAll()
        {
            lock (_adapter.Lock)
            {
                var rows = _adapter.Table(_name);
                var count = rows.Count;
                rows.Clear();
                return count;
            }
        }

        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            var name = binder.Name;
            if (name == "Insert" && binder.CallInfo.ArgumentNames.Count == args.Length && args.Length > 0)
            {
                var row = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                for (int i = 0; i < args.Length; i++) row[binder.CallInfo.ArgumentNames[i]] = args[i];
                result = InsertRow(row);
                return true;
            }
            Func<Dictionary<string, object>, bool> criteria;
            if (TryCriteria(name, "FindAllBy", args, out criteria))
            {
                result = new SimpleQuery(_adapter, _name, criteria, null);
                return true;
            }
            if (TryCriteria(name, "FindBy", args, out criteria))
            {
                result = new SimpleQuery(_adapter, _name, criteria, null).FirstOrDefault();
                return true;
            }
            if (TryCriteria(name, "DeleteBy", args, out criteria))
            {
                lock (_adapter.Lock) result = _adapter.Table(_name).RemoveAll(r => criteria(r));
                return true;
            }
            result = null;
            return false;
        }

        /// <summary>"FindByNameAndPasswordHash" with two values: Name == args[0] and PasswordHash == args[1].</summary>
        private static bool TryCriteria(string method, string prefix, object[] args, out Func<Dictionary<string, object>, bool> criteria)
        {
            criteria = null;
            if (!method.StartsWith(prefix, StringComparison.Ordinal) || method.Length == prefix.Length) return false;
            var columns = System.Text.RegularExpressions.Regex.Split(method.Substring(prefix.Length), "And(?=[A-Z])");
            if (columns.Length != args.Length)
                throw new ArgumentException(string.Format("{0} needs {1} values", method, columns.Length));
            criteria = row => columns.Select((c, i) => Records.ValueEquals(Records.Get(row, c), args[i])).All(ok => ok);
            return true;
        }
    }

    public sealed class SimpleQuery : DynamicObject, IEnumerable<object>
    {
        private readonly InMemoryAdapter _adapter;
        private readonly string _table;
        private readonly Func<Dictionary<string, object>, bool> _criteria;
        private readonly IList<Tuple<string, bool>> _order;

        internal SimpleQuery(InMemoryAdapter adapter, string table, Func<Dictionary<string, object>, bool> criteria, IList<Tuple<string, bool>> order)
        {
            _adapter = adapter;
            _table = table;
            _criteria = criteria;
            _order = order ?? new List<Tuple<string, bool>>();
        }

        private List<SimpleRecord> Run()
        {
            List<Dictionary<string, object>> rows;
            lock (_adapter.Lock)
                rows = _adapter.Table(_table).Where(_criteria).Select(r => new Dictionary<string, object>(r, StringComparer.OrdinalIgnoreCase)).ToList();
            IOrderedEnumerable<Dictionary<string, object>> ordered = null;
            foreach (var key in _order)
            {
                Func<Dictionary<string, object>, object> selector = r => Records.Get(r, key.Item1);
                ordered = ordered == null
                    ? (key.Item2 ? rows.OrderByDescending(selector, Records.Comparer) : rows.OrderBy(selector, Records.Comparer))
                    : (key.Item2 ? ordered.ThenByDescending(selector, Records.Comparer) : ordered.ThenBy(selector, Records.Comparer));
            }
            return (ordered ?? (IEnumerable<Dictionary<string, object>>)rows).Select(r => new SimpleRecord(r)).ToList();
        }

        /// <summary>OrderByX, OrderByXDescending and ThenByX add sort keys in call order.</summary>
        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            var name = binder.Name;
            string column = null;
            if (name.StartsWith("OrderBy", StringComparison.Ordinal)) column = name.Substring(7);
            else if (name.StartsWith("ThenBy", StringComparison.Ordinal)) column = name.Substring(6);
            if (string.IsNullOrEmpty(column) || args.Length != 0)
            {
                result = null;
                return false;
            }
            var descending = column.EndsWith("Descending", StringComparison.Ordinal);
            if (descending) column = column.Substring(0, column.Length - "Descending".Length);
            result = new SimpleQuery(_adapter, _table, _criteria, _order.Concat(new[] { Tuple.Create(column, descending) }).ToList());
            return true;
        }

        public List<dynamic> ToList()
        {
            return Run().Cast<dynamic>().ToList();
        }

        public List<T> ToList<T>()
        {
            return Run().Select(r => (T)r.ConvertTo(typeof(T))).ToList();
        }

        public dynamic FirstOrDefault()
        {
            return Run().FirstOrDefault();
        }

        /// <summary>(IEnumerable&lt;T&gt;)query, (List&lt;T&gt;)query or (T[])query.</summary>
        public override bool TryConvert(ConvertBinder binder, out object result)
        {
            var type = binder.Type;
            Type item = null;
            if (type.IsArray) item = type.GetElementType();
            else if (type.IsGenericType && (type.GetGenericTypeDefinition() == typeof(IEnumerable<>) || type.GetGenericTypeDefinition() == typeof(IList<>)
                                            || type.GetGenericTypeDefinition() == typeof(List<>) || type.GetGenericTypeDefinition() == typeof(ICollection<>)))
                item = type.GetGenericArguments()[0];
            if (item == null)
            {
                result = null;
                return false;
            }
            var list = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(item));
            foreach (var record in Run()) list.Add(record.ConvertTo(item));
            if (type.IsArray)
            {
                var array = Array.CreateInstance(item, list.Count);
                list.CopyTo(array, 0);
                result = array;
            }
            else result = list;
            return true;
        }

        public IEnumerator<object> GetEnumerator()
        {
            return Run().Cast<object>().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public sealed class SimpleRecord : DynamicObject
    {
        private readonly Dictionary<string, object> _values;

        internal SimpleRecord(Dictionary<string, object> values)
        {
            _values = values;
        }

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            return _values.TryGetValue(binder.Name, out result);
        }

        public override bool TrySetMember(SetMemberBinder binder, object value)
        {
            _values[binder.Name] = value;
            return true;
        }

        public override IEnumerable<string> GetDynamicMemberNames()
        {
            return _values.Keys;
        }

        public override bool TryConvert(ConvertBinder binder, out object result)
        {
            result = ConvertTo(binder.Type);
            return true;
        }

        /// <summary>A new object of the type with each writable property set from the column of its name.</summary>
        internal object ConvertTo(Type type)
        {
            if (type == typeof(object)) return this;
            if (type.IsAssignableFrom(typeof(Dictionary<string, object>))) return new Dictionary<string, object>(_values, StringComparer.OrdinalIgnoreCase);
            var result = Activator.CreateInstance(type);
            foreach (var property in type.GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanWrite && p.GetIndexParameters().Length == 0))
            {
                object value;
                if (!_values.TryGetValue(property.Name, out value)) continue;
                property.SetValue(result, Records.ChangeType(value, property.PropertyType));
            }
            return result;
        }
    }

    /// <summary>A column in an expression.</summary>
    public sealed class ObjectReference
    {
        private readonly string _column;

        internal ObjectReference(string column)
        {
            _column = column;
        }

        private SimpleExpression Compare(object value, Func<int, bool> test)
        {
            return new SimpleExpression(row =>
            {
                var current = Records.Get(row, _column);
                return current != null && value != null && test(Records.Comparer.Compare(current, value));
            });
        }

        public static SimpleExpression operator ==(ObjectReference column, object value)
        {
            return new SimpleExpression(row => Records.ValueEquals(Records.Get(row, column._column), value));
        }

        public static SimpleExpression operator !=(ObjectReference column, object value)
        {
            return new SimpleExpression(row => !Records.ValueEquals(Records.Get(row, column._column), value));
        }

        public static SimpleExpression operator <(ObjectReference column, object value) { return column.Compare(value, c => c < 0); }
        public static SimpleExpression operator >(ObjectReference column, object value) { return column.Compare(value, c => c > 0); }
        public static SimpleExpression operator <=(ObjectReference column, object value) { return column.Compare(value, c => c <= 0); }
        public static SimpleExpression operator >=(ObjectReference column, object value) { return column.Compare(value, c => c >= 0); }

        public override bool Equals(object obj)
        {
            return ReferenceEquals(this, obj);
        }

        public override int GetHashCode()
        {
            return _column.GetHashCode();
        }
    }

    /// <summary>A row condition; combine with &amp;&amp; / || (or &amp; / |).</summary>
    public sealed class SimpleExpression
    {
        private readonly Func<Dictionary<string, object>, bool> _predicate;

        internal SimpleExpression(Func<Dictionary<string, object>, bool> predicate)
        {
            _predicate = predicate;
        }

        internal bool Evaluate(Dictionary<string, object> row)
        {
            return _predicate(row);
        }

        public static SimpleExpression operator &(SimpleExpression left, SimpleExpression right)
        {
            return new SimpleExpression(row => left.Evaluate(row) && right.Evaluate(row));
        }

        public static SimpleExpression operator |(SimpleExpression left, SimpleExpression right)
        {
            return new SimpleExpression(row => left.Evaluate(row) || right.Evaluate(row));
        }

        // Neither true nor false on its own, so && and || always combine both sides.
        public static bool operator true(SimpleExpression expression)
        {
            return false;
        }

        public static bool operator false(SimpleExpression expression)
        {
            return false;
        }
    }

    internal static class Records
    {
        public static readonly IComparer<object> Comparer = Comparer<object>.Create(Compare);

        public static object Get(Dictionary<string, object> row, string column)
        {
            object value;
            return row.TryGetValue(column, out value) ? value : null;
        }

        public static Dictionary<string, object> ToRow(object item)
        {
            var dictionary = item as IDictionary<string, object>;
            if (dictionary != null) return new Dictionary<string, object>(dictionary, StringComparer.OrdinalIgnoreCase);
            var record = item as SimpleRecord;
            if (record != null) return (Dictionary<string, object>)record.ConvertTo(typeof(Dictionary<string, object>));
            var row = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var property in item.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanRead && p.GetIndexParameters().Length == 0))
                row[property.Name] = property.GetValue(item);
            return row;
        }

        private static bool IsNumber(object value)
        {
            return value is int || value is long || value is short || value is byte || value is decimal || value is double || value is float || value is uint || value is ulong;
        }

        public static bool ValueEquals(object a, object b)
        {
            if (a == null || b == null) return a == null && b == null;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a, CultureInfo.InvariantCulture) == Convert.ToDecimal(b, CultureInfo.InvariantCulture);
            return a.Equals(b);
        }

        private static int Compare(object a, object b)
        {
            if (a == null || b == null) return a == null ? (b == null ? 0 : -1) : 1;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a, CultureInfo.InvariantCulture).CompareTo(Convert.ToDecimal(b, CultureInfo.InvariantCulture));
            var comparable = a as IComparable;
            return comparable != null && a.GetType() == b.GetType() ? comparable.CompareTo(b) : string.CompareOrdinal(a.ToString(), b.ToString());
        }

        public static object ChangeType(object value, Type type)
        {
            if (value == null) return type.IsValueType && Nullable.GetUnderlyingType(type) == null ? Activator.CreateInstance(type) : null;
            if (type.IsInstanceOfType(value)) return value;
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (target.IsEnum) return Enum.ToObject(target, value is string ? Enum.Parse(target, (string)value) : value);
            return Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
        }
    }
}
