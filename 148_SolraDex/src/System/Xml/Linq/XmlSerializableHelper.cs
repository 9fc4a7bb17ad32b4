/*
 * Extension methods that write values into XElement attributes as text and read them back as typed
 * values. Writers store a Type as its FullName and a List<object> as a ", "-joined string. Readers
 * reverse this by converting the text through a public static TryParse or Parse that reflection
 * finds on the target type. When an attribute is absent, readers return null or the type's
 * default.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

#endregion

namespace System.Xml.Linq
{
	public static class XmlSerializableHelper
	{
		private const string ListSeparator = ", ";

		#region Scrittura

		public static void SetAttribute(this XElement element, XName name, Type value)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			// FullName carries no assembly name, which is why GetTypeAttribute searches the loaded
			// assemblies to resolve it.
			element.SetAttributeValue(name, value.FullName);
		}

		public static void SetAttribute(this XElement element, XName name, List<object> value)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			// Example: a list holding 1, 2 and 3 becomes "1, 2, 3", and GetListAttribute splits it
			// back on the same separator.
			element.SetAttributeValue(name, string.Join(ListSeparator, value));
		}

		public static void SetAttribute(this XElement element, XName name, object value)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			// A List<object> is joined through the overload above; any other value goes to
			// SetAttributeValue, which stores its string form or removes the attribute when the
			// value is null.
			var list = value as List<object>;
			if (list != null)
				SetAttribute(element, name, list);
			else
				element.SetAttributeValue(name, value);
		}

		#endregion

		#region Lettura

		private static object InternalGetAttribute(string value, Type type)
		{
			// Matches TryParse(string, out T) by asking for the by-ref form of the target type, as
			// int, bool or Guid declare it.
			var tryParse = type.GetMethod("TryParse", BindingFlags.Static | BindingFlags.Public, null,
				new[] { typeof(string), type.MakeByRefType() },
				null);
			if (tryParse != null)
			{
				var args = new object[] { value, null };
				// The bool result is ignored, so failed input gives whatever the out argument was
				// set to; for int.TryParse("abc") that is 0.
				tryParse.Invoke(null, args);
				return args[1];
			}

			// Types without TryParse fall back to Parse(string); a type with neither, such as
			// string, gets the raw text back.
			var parse = type.GetMethod("Parse", BindingFlags.Static | BindingFlags.Public, null,
				new[] { typeof(string) },
				null);
			if (parse == null)
				return value;

			try
			{
				return parse.Invoke(null, new object[] { value });
			}
			catch
			{
			}
			// A Parse that throws also yields the raw text, so callers may receive a string
			// instead of the requested type.
			return value;
		}

		#endregion

		#region GetValue

		public static object GetValue(this XElement element, Type type)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			return InternalGetAttribute(element.Value, type);
		}

		#endregion

		#region GetAttribute

		public static string GetAttribute(this XElement element, XName name)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			var att = element.Attribute(name);
			if (att == null)
				return null;

			return att.Value;
		}

		public static object GetAttribute(this XElement element, XName name, Type type)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			var att = element.Attribute(name);
			if (att == null)
				return null;

			return InternalGetAttribute(att.Value, type);
		}

		public static T GetAttribute<T>(this XElement element, XName name)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			// If the conversion returned raw text for a non-string T, this cast throws
			// InvalidCastException.
			var val = GetAttribute(element, name, typeof(T));
			if (val != null)
				return (T)val;
			return default(T);
		}

		public static Type GetTypeAttribute(this XElement element, XName name)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			var att = element.Attribute(name);
			if (att == null)
				return null;

			// Type.GetType resolves only assembly-qualified names or types in the calling or core
			// assembly; otherwise the loaded assemblies are searched for the FullName.
			return Type.GetType(att.Value)
				?? AppDomain.CurrentDomain.GetAssemblies()
					.Select(a => a.GetType(att.Value))
					.FirstOrDefault(t => t != null);
		}

		public static TEnum GetEnumAttribute<TEnum>(this XElement element, XName name) where TEnum : struct
		{
			if (element == null)
				throw new ArgumentNullException("element");

			var att = element.Attribute(name);
			if (att == null)
				return default(TEnum);

			TEnum result;
			// Text that does not parse leaves result at the enum's zero value, for example
			// RangeValueType.None.
			Enum.TryParse(att.Value, out result);
			return result;
		}

		public static List<object> GetListAttribute(this XElement element, XName name, Type type)
		{
			if (element == null)
				throw new ArgumentNullException("element");

			var att = element.Attribute(name);
			if (att == null)
				return null;

			// Empty tokens are dropped, so an empty attribute gives an empty list while an absent
			// one gives null.
			return att.Value.Split(new[] { ListSeparator }, StringSplitOptions.RemoveEmptyEntries)
				.Select(token => InternalGetAttribute(token, type))
				.ToList();
		}

		#endregion

	}
}
