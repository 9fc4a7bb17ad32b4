using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace Utilities.Tests
{
    /// <summary>
    /// Test helper: an object of interface T whose properties answer the values given by name;
    /// "Item" (indexer or Item method) answers from a list (1-based index, as the COM collections)
    /// or a function, "Items" feeds the enumeration, a delegate value answers a method call.
    /// </summary>
    public sealed class InterfaceFake : RealProxy
    {
        private readonly IDictionary<string, object> _values;

        private InterfaceFake(Type type, IDictionary<string, object> values)
            : base(type)
        {
            _values = values;
        }

        public static T Of<T>(IDictionary<string, object> values)
        {
            return (T)new InterfaceFake(typeof(T), values).GetTransparentProxy();
        }

        public override IMessage Invoke(IMessage msg)
        {
            var call = (IMethodCallMessage)msg;
            var method = (MethodInfo)call.MethodBase;
            var name = method.Name.StartsWith("get_") ? method.Name.Substring(4) : method.Name;
            object result = null;
            if (name == "GetEnumerator")
            {
                result = ((IEnumerable)(_values.TryGetValue("Items", out var items) ? items : _values["Item"])).GetEnumerator();
            }
            else if (name == "Item" && _values["Item"] is IList list && call.ArgCount == 1)
            {
                result = list[Convert.ToInt32(call.Args[0]) - 1];
            }
            else if (name == "Count" && !_values.ContainsKey("Count") && _values.TryGetValue("Item", out var counted))
            {
                result = Convert.ChangeType(((IList)counted).Count, method.ReturnType);
            }
            else if (_values.TryGetValue(name, out var value))
            {
                result = value is Delegate function && !typeof(Delegate).IsAssignableFrom(method.ReturnType) ? function.DynamicInvoke(call.Args) : value;
            }
            else if (method.ReturnType.IsValueType && method.ReturnType != typeof(void))
            {
                result = Activator.CreateInstance(method.ReturnType);
            }
            return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
        }
    }
}
