/*
 * Reflection helpers. They pull the MethodInfo or PropertyInfo out of a lambda such as x =>
 * x.Save() or x => x.Name, report whether a type is Nullable<T>, and create a default instance of
 * a type. The lambda readers throw InvalidOperationException when the body has any other shape.
 */
namespace SolraDex.AlyCE.UI.Common.Helpers
{
	using System;
	using System.Linq.Expressions;
	using System.Reflection;
	using Models;

	public static class ReflectionHelper
	{
		public static MethodInfo MethodInfo<T>(Expression<Action<T>> expression)
		{
			#region pre-condition

			if (expression == null)
				throw new ArgumentNullException("expression");

			#endregion

			// Only a body that is itself a method call counts, and the method of that outermost
			// call is returned.
			var me = expression.Body as MethodCallExpression;
			if (me == null)
				throw new InvalidOperationException("invalid expression: not a method");

			return me.Method;
		}

        public static PropertyInfo PropertyInfo<T>(Expression<Func<T, object>> expression)
        {
            #region pre-condition

            if (expression == null)
                throw new ArgumentNullException("expression");

            #endregion

			var me = expression.Body as MemberExpression;
			if (me == null)
			{
				//expression == {x => x.Something} as {x.Something}
				var ue = expression.Body as UnaryExpression;
				if (ue == null)
					throw new InvalidOperationException("invalid expression: not an unary expression");

				// For x => x.Count, where Count is an int, the body is Convert(x.Count) because
				// the value is boxed to object, so the member access is the operand.
				me = ue.Operand as MemberExpression;
				if (me == null)
					throw new InvalidOperationException("invalid expression: not a member");
			}

			// A field also gives a MemberExpression, so this check is what rejects fields.
			var pi = me.Member as PropertyInfo;
			if (pi == null)
				throw new InvalidOperationException("invalid expression: not a property");

			return pi;
        }

		public static NullableInfo GetNullableInfo(this Type type)
		{
			#region pre-condition

			if (type == null)
				throw new ArgumentNullException("type");

			#endregion

			var isNullable = type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>);
			// Here a "value type" means Nullable<T> or anything implementing IConvertible, which
			// includes string and enums; a struct without IConvertible reports false.
			var isValueType = isNullable || typeof(IConvertible).IsAssignableFrom(type);
			var underlyingType = isNullable ? Nullable.GetUnderlyingType(type) : type;
			return new NullableInfo(isNullable, isValueType, underlyingType);
		}

		public static object CreateInstance(this Type type)
		{
			#region pre-condition

			if (type == null)
				throw new ArgumentNullException("type");

			#endregion

			// String has no parameterless constructor, so it gets the empty string, and
			// Nullable<T> gives null. Any other type goes to Activator, which needs a value type
			// or a public parameterless constructor.
			if (type == typeof(string))
				return string.Empty;

			if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
				return null;

			return Activator.CreateInstance(type);
		}
	}
}
