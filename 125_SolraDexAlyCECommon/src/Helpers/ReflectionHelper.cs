using System;
using System.Linq.Expressions;
using System.Reflection;

namespace SolraDex.AlyCE.Common.Helpers
{
    /// <summary>
    /// Metodi di supporto alla Reflection.
    /// </summary>
    public static class ReflectionHelper
    {
        /// <summary>
        /// Ritorna l'oggetto <see cref="MethodInfo"/> del metodo indicato
        /// nell'espressione.
        /// </summary>
        /// <typeparam name="T">Tipo che espone il metodo richiesto.</typeparam>
        /// <param name="expression">Riferimento al metodo richiesto.</param>
        public static MethodInfo MethodInfo<T>(Expression<Action<T>> expression)
        {
            if (expression == null)
                throw new ArgumentNullException("expression");

            // Only a direct method call is accepted, e.g. x => x.Save(); any other lambda body
            // throws.
            var call = expression.Body as MethodCallExpression;
            if (call == null)
                throw new InvalidOperationException("invalid expression: not a method");

            return call.Method;
        }

        /// <summary>
        /// Ritorna l'oggetto <see cref="PropertyInfo"/> del metodo indicato
        /// nell'espressione.
        /// </summary>
        /// <typeparam name="T">Tipo che espone il metodo richiesto.</typeparam>
        /// <param name="expression">Riferimento al metodo richiesto.</param>
        public static PropertyInfo PropertyInfo<T>(Expression<Func<T, object>> expression)
        {
            if (expression == null)
                throw new ArgumentNullException("expression");

            // A reference-type property arrives as a MemberExpression. A value-type property such
            // as int is boxed to object, so it arrives wrapped in a Convert UnaryExpression and is
            // unwrapped here.
            var memb = expression.Body as MemberExpression;
            if (memb == null)
            {
                var unary = expression.Body as UnaryExpression;
                if (unary == null)
                    throw new InvalidOperationException("invalid expression: not an unary expression");

                memb = unary.Operand as MemberExpression;
                if (memb == null)
                    throw new InvalidOperationException("invalid expression: not a member");
            }


            // Fields are MemberExpressions too, so a lambda reading a field is rejected at this
            // point.
            var prop = memb.Member as PropertyInfo;
            if (prop == null)
                throw new InvalidOperationException("invalid expression: not a property");

            return prop;
        }

        /// <summary>
        /// Restituisce le informazioni relative ad un Type che potrebbe implementare <c>Nullable</c>.
        /// </summary>
        /// <param name="type">Il Type da analizzare.</param>
        public static NullableInfo GetNullableInfo(Type type)
        {
            if (type == null)
                throw new ArgumentNullException("type");

            // Example: int? gives IsNullable true, IsConvertible true, ConversionType int; string
            // gives false, true (string implements IConvertible), string; object gives false,
            // false, object.
            var isNullable = type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>);
            var isConvertible = isNullable || typeof(IConvertible).IsAssignableFrom(type);
            var conversionType = isNullable ? Nullable.GetUnderlyingType(type) : type;

            return new NullableInfo(isNullable, isConvertible, conversionType);
        }

        /// <summary>
        /// Crea un'istanza di un oggetto.
        /// </summary>
        public static object CreateInstance(Type type)
        {
            if (type == null)
                throw new ArgumentNullException("type");

            // string has no parameterless constructor, so Activator would throw; the empty string
            // is returned instead.
            if (type == typeof(string))
                return string.Empty;
            
            // A Nullable<T> yields null, not a boxed default of T.
            if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
                return null;

            // Any other type must be a value type or have a public parameterless constructor, or
            // Activator throws.
            return Activator.CreateInstance(type);
        }

    }
}
