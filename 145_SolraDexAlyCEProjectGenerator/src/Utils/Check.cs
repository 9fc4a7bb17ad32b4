/*
 * Guard helpers that throw when a condition holds or a reference is null; ThrowIf builds its
 * exception through ObjectCloner.CreateObject, so the given arguments must fit one of the
 * exception type's public constructors.
 */
using System;
using System.Diagnostics;
using System.Linq.Expressions;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    [DebuggerStepThrough]
    internal static class Check
    {
        public static void ThrowIf<TException>(bool condition, params object[] ctorParameters) where TException : Exception 
        {
            if (condition)
                throw ObjectCloner.CreateObject<TException>(ctorParameters);
        }

        public static void NotNull<T>(T value, string parameterName = null) where T : class
        {
            if (value == null)
            {
                throw new ArgumentNullException(parameterName);
            }
        }

        /// <summary>
        /// Expects a lambda whose body is a member access such as () =&gt; arg; the lambda is
        /// compiled and invoked to read the value, and the member name becomes the parameter name
        /// in the exception.
        /// </summary>
        public static void NotNull<T>(Expression<Func<T>> reference) where T : class
        {
            T value = reference.Compile().Invoke();

            if (value == null)
            {
                string parameterName = GetParameterName(reference);
                throw new ArgumentNullException(parameterName, string.Format("Parameter {0} cannot be null.", parameterName));
            }
        }

        private static string GetParameterName(Expression reference)
        {
            var lambda = reference as LambdaExpression;
            var memberExpression = lambda.Body as MemberExpression;
            return memberExpression.Member.Name;
        }
    }
}
