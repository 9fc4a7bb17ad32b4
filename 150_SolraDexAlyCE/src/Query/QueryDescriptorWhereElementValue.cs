/*
 * Holds a where element's right-hand value as a list, with a type name and a parameter flag, for
 * data-contract serialization. The Value setter appends list items, overwrites the first entry for
 * a single value and ignores null. The getter returns null, the single item or the whole list.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Query
{
    [DataContract]
    public class QueryDescriptorWhereElementValue : ICloneable
    {
        [DataMember]
        internal List<object> Values
        {
            get;
            set;
        }

        [DataMember]
        internal bool IsParameter
        {
            get;
            set;
        }

        [DataMember]
        private string TypeFullName
        {
            get;
            set;
        }

        public QueryDescriptorWhereElementValue(Type type, bool isParameter)
        {
            Type = type;
            IsParameter = isParameter;

            Values = new List<object>();
        }

        public QueryDescriptorWhereElementValue(Type type, bool isParameter, object value)
            : this(type, isParameter)
        {
            Value = value;
        }

        public Type Type
        {
            // The type is stored as its assembly-qualified name; Type.GetType returns null if that
            // name cannot be resolved.
            get { return Type.GetType(TypeFullName); }
            internal set { TypeFullName = value.AssemblyQualifiedName; }
        }

        public object Value
        {
            get
            {
                if (Values.Count <= 0)
                    return null;

                if (Values.Count == 1)
                {
                    return Values[0];
                }
                // The live list is returned, so changing it changes this value.
                return Values;
            }
            set
            {
                if (value == null) return;

                IList values = value as IList;

                if (values != null)
                {
                    // List items are appended, not swapped in: setting [1, 2] on a value holding 3
                    // gives [3, 1, 2].
                    foreach (object val in values)
                    {
                        Values.Add(val);
                    }
                }
                else if (Values.Count > 0)
                {
                    // A single value overwrites only the first entry: with Values [1, 2], setting
                    // 5 gives [5, 2].
                    Values[0] = value;
                }
                else
                {
                    Values.Add(value);
                }
            }
        }

        public override string ToString()
        {
            return string.Join(", ", Values);
        }

        public object Clone()
        {
            // The clone gets its own copy of the Values list; the values themselves are not copied.
            return new QueryDescriptorWhereElementValue(Type, IsParameter) { Values = new List<object>(Values) };
        }
    }
}
