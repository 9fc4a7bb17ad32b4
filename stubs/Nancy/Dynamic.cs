// Stand-in for Nancy's DynamicDictionary (route parameters, query and form values) and
// DynamicDictionaryValue, written from the callers in this tree: values compare with and convert to
// the usual simple types, and a missing key gives a value that equals null.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Dynamic;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;

namespace Nancy
{
    public class DynamicDictionary : DynamicObject, IEnumerable<string>, IDictionary<string, object>
    {
        private readonly IDictionary<string, dynamic> _values = new Dictionary<string, dynamic>(StringComparer.OrdinalIgnoreCase);

        public static DynamicDictionary Empty
        {
            get { return new DynamicDictionary(); }
        }

        public dynamic this[string name]
        {
            get
            {
                dynamic value;
                return _values.TryGetValue(name, out value) ? value : new DynamicDictionaryValue(null);
            }
            set
            {
                _values[name] = value is DynamicDictionaryValue ? value : new DynamicDictionaryValue(value);
            }
        }

        public int Count
        {
            get { return _values.Count; }
        }

        public IEnumerable<string> Keys
        {
            get { return _values.Keys; }
        }

        public bool ContainsKey(string key)
        {
            return _values.ContainsKey(key);
        }

        public void Add(string key, object value)
        {
            this[key] = value;
        }

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = this[binder.Name];
            return true;
        }

        public override bool TrySetMember(SetMemberBinder binder, object value)
        {
            this[binder.Name] = value;
            return true;
        }

        public override IEnumerable<string> GetDynamicMemberNames()
        {
            return _values.Keys;
        }

        public IDictionary<string, object> ToDictionary()
        {
            return _values.ToDictionary(p => p.Key, p => (object)((DynamicDictionaryValue)p.Value).Value, StringComparer.OrdinalIgnoreCase);
        }

        public IEnumerator<string> GetEnumerator()
        {
            return _values.Keys.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        // As a dictionary (Request.Query and Request.Form read "as IDictionary<string, object>"):
        // the values are the DynamicDictionaryValue of each name.

        object IDictionary<string, object>.this[string key]
        {
            get
            {
                dynamic value;
                if (!_values.TryGetValue(key, out value)) throw new KeyNotFoundException(key);
                return value;
            }
            set { this[key] = value; }
        }

        ICollection<string> IDictionary<string, object>.Keys
        {
            get { return _values.Keys; }
        }

        ICollection<object> IDictionary<string, object>.Values
        {
            get { return _values.Values.Cast<object>().ToList(); }
        }

        bool ICollection<KeyValuePair<string, object>>.IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(string key)
        {
            return _values.Remove(key);
        }

        public bool TryGetValue(string key, out object value)
        {
            dynamic found;
            var ok = _values.TryGetValue(key, out found);
            value = found;
            return ok;
        }

        void ICollection<KeyValuePair<string, object>>.Add(KeyValuePair<string, object> item)
        {
            this[item.Key] = item.Value;
        }

        public void Clear()
        {
            _values.Clear();
        }

        bool ICollection<KeyValuePair<string, object>>.Contains(KeyValuePair<string, object> item)
        {
            dynamic value;
            return _values.TryGetValue(item.Key, out value) && Equals((object)value, item.Value);
        }

        void ICollection<KeyValuePair<string, object>>.CopyTo(KeyValuePair<string, object>[] array, int arrayIndex)
        {
            foreach (var pair in _values) array[arrayIndex++] = new KeyValuePair<string, object>(pair.Key, pair.Value);
        }

        bool ICollection<KeyValuePair<string, object>>.Remove(KeyValuePair<string, object> item)
        {
            return _values.Remove(item.Key);
        }

        IEnumerator<KeyValuePair<string, object>> IEnumerable<KeyValuePair<string, object>>.GetEnumerator()
        {
            return _values.Select(p => new KeyValuePair<string, object>(p.Key, p.Value)).GetEnumerator();
        }
    }

    public class DynamicDictionaryValue : DynamicObject, IEquatable<DynamicDictionaryValue>
    {
        private readonly object _value;

        public DynamicDictionaryValue(object value)
        {
            _value = value;
        }

        public bool HasValue
        {
            get { return _value != null; }
        }

        public object Value
        {
            get { return _value; }
        }

        public T TryParse<T>(T defaultValue = default(T))
        {
            object converted;
            return TryChange(typeof(T), out converted) ? (T)converted : defaultValue;
        }

        private bool TryChange(Type type, out object result)
        {
            result = null;
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (_value == null)
                return !type.IsValueType || target != type;
            if (target.IsInstanceOfType(_value))
            {
                result = _value;
                return true;
            }
            try
            {
                if (target == typeof(string))
                    result = Convert.ToString(_value, CultureInfo.InvariantCulture);
                else if (target == typeof(Guid))
                    result = Guid.Parse(_value.ToString());
                else if (target.IsEnum)
                    result = Enum.Parse(target, _value.ToString(), true);
                else if (target == typeof(DateTime) && _value is string)
                    result = DateTime.Parse((string)_value, CultureInfo.InvariantCulture);
                else if (typeof(IConvertible).IsAssignableFrom(target) && _value is IConvertible)
                    result = Convert.ChangeType(_value, target, CultureInfo.InvariantCulture);
                else
                {
                    var converter = TypeDescriptor.GetConverter(target);
                    if (!converter.CanConvertFrom(_value.GetType())) return false;
                    result = converter.ConvertFrom(null, CultureInfo.InvariantCulture, _value);
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        private object ChangeOrThrow(Type type)
        {
            object result;
            if (TryChange(type, out result)) return result;
            throw new InvalidCastException(string.Format("Cannot convert '{0}' to {1}", _value, type.Name));
        }

        public override bool TryConvert(ConvertBinder binder, out object result)
        {
            return TryChange(binder.Type, out result);
        }

        /// <summary>
        /// Comparisons and arithmetic run on the value converted to the other operand's type;
        /// == and != with null test for a missing value.
        /// </summary>
        public override bool TryBinaryOperation(BinaryOperationBinder binder, object arg, out object result)
        {
            var other = arg is DynamicDictionaryValue ? ((DynamicDictionaryValue)arg).Value : arg;
            switch (binder.Operation)
            {
                case ExpressionType.Equal:
                    result = Equals(other);
                    return true;
                case ExpressionType.NotEqual:
                    result = !Equals(other);
                    return true;
            }
            if (_value == null || other == null)
            {
                result = false;
                return binder.Operation == ExpressionType.LessThan || binder.Operation == ExpressionType.LessThanOrEqual
                       || binder.Operation == ExpressionType.GreaterThan || binder.Operation == ExpressionType.GreaterThanOrEqual;
            }
            object left;
            if (!TryChange(other.GetType(), out left)) left = _value;
            var comparable = left as IComparable;
            switch (binder.Operation)
            {
                case ExpressionType.LessThan:
                    result = comparable != null && comparable.CompareTo(other) < 0;
                    return comparable != null;
                case ExpressionType.LessThanOrEqual:
                    result = comparable != null && comparable.CompareTo(other) <= 0;
                    return comparable != null;
                case ExpressionType.GreaterThan:
                    result = comparable != null && comparable.CompareTo(other) > 0;
                    return comparable != null;
                case ExpressionType.GreaterThanOrEqual:
                    result = comparable != null && comparable.CompareTo(other) >= 0;
                    return comparable != null;
            }
            result = null;
            return false;
        }

        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            if (_value == null)
            {
                result = null;
                return false;
            }
            try
            {
                result = _value.GetType().InvokeMember(binder.Name, System.Reflection.BindingFlags.InvokeMethod, null, _value, args, CultureInfo.InvariantCulture);
                return true;
            }
            catch (MissingMethodException)
            {
                result = null;
                return false;
            }
        }

        public bool Equals(DynamicDictionaryValue other)
        {
            return other != null && Equals(other.Value);
        }

        public override bool Equals(object obj)
        {
            var other = obj is DynamicDictionaryValue ? ((DynamicDictionaryValue)obj).Value : obj;
            if (_value == null || other == null) return _value == null && other == null;
            if (_value.Equals(other)) return true;
            object converted;
            return TryChange(other.GetType(), out converted) && other.Equals(converted);
        }

        public override int GetHashCode()
        {
            return _value == null ? 0 : _value.GetHashCode();
        }

        public override string ToString()
        {
            return _value == null ? null : Convert.ToString(_value, CultureInfo.InvariantCulture);
        }

        public static bool operator ==(DynamicDictionaryValue left, object right)
        {
            return ReferenceEquals(left, null) ? right == null || (right is DynamicDictionaryValue && !((DynamicDictionaryValue)right).HasValue) : left.Equals(right);
        }

        public static bool operator !=(DynamicDictionaryValue left, object right)
        {
            return !(left == right);
        }

        public static implicit operator string(DynamicDictionaryValue value)
        {
            return value == null || !value.HasValue ? null : value.ToString();
        }

        public static implicit operator int(DynamicDictionaryValue value)
        {
            return (int)value.ChangeOrThrow(typeof(int));
        }

        public static implicit operator long(DynamicDictionaryValue value)
        {
            return (long)value.ChangeOrThrow(typeof(long));
        }

        public static implicit operator bool(DynamicDictionaryValue value)
        {
            return value.HasValue && (bool)value.ChangeOrThrow(typeof(bool));
        }

        public static implicit operator decimal(DynamicDictionaryValue value)
        {
            return (decimal)value.ChangeOrThrow(typeof(decimal));
        }

        public static implicit operator double(DynamicDictionaryValue value)
        {
            return (double)value.ChangeOrThrow(typeof(double));
        }

        public static implicit operator Guid(DynamicDictionaryValue value)
        {
            return (Guid)value.ChangeOrThrow(typeof(Guid));
        }

        public static implicit operator DateTime(DynamicDictionaryValue value)
        {
            return (DateTime)value.ChangeOrThrow(typeof(DateTime));
        }
    }
}
