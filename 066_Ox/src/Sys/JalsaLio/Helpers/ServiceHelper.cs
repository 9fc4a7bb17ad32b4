/*
 * Makes a copy of a result as a different IResult implementation: the three public
 * CastAndCopyResult overloads take the target type from a generic argument, a Type or a method
 * description, and all hand off to one private routine. That routine creates an empty instance of
 * the target type by reflection, copies the source result into it with SetResult, and casts the
 * copy back to the caller's type T.
 */
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Ressources;
using System;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Helper de service.
    /// </summary>
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public static class ServiceHelper
    {
        /// <summary>
        /// Activator.CreateInstance needs a public parameterless constructor on returnType. An
        /// InvalidCastException appears when that type is not an IResult or the new instance is not
        /// a T. The catch turns it into an OxInvalidCastException naming the type. Every other
        /// exception becomes a ServiceHelperException, including the two OxArgumentNullException
        /// checks below, because they are thrown inside the try.
        /// </summary>
        private static T InnerCastAndCopyResult<T>(T result, Type returnType) where T : IResult
        {
            try
            {
                if (result == null)
                {
                    throw new OxArgumentNullException("result");
                }

                if (returnType == null)
                {
                    throw new OxArgumentNullException("returnType");
                }

                IResult r = (IResult)Activator.CreateInstance(returnType);
                r.SetResult(result);
                return (T)r;
            }
            catch (InvalidCastException ie)
            {
                throw new OxInvalidCastException(STRUtils.Format(SR.ServiceHelper_InvalidCast, returnType.FullName, "IResult"), ie);
            }
            catch (Exception e)
            {
                throw new ServiceHelperException(SR.ServiceHelper_UnexpectedError, e);
            }
        }

        /// <summary>
        /// Convertir et copier un resultat.
        /// </summary>
        public static T CastAndCopyResult<T, ReturnType>(T result) where T : IResult where ReturnType : IResult
        {
            return InnerCastAndCopyResult<T>(result, typeof(ReturnType));
        }

        /// <summary>
        /// Convertir et copier un resultat.
        /// </summary>
        public static T CastAndCopyResult<T>(T result, Type returnType) where T : IResult
        {
            return InnerCastAndCopyResult<T>(result, returnType);
        }

        /// <summary>
        /// Convertir et copier un resultat.
        /// </summary>
        public static T CastAndCopyResult<T>(T result, IServiceMethodInfos methodInfos) where T : IResult
        {
            // A null methodInfos fails here with a NullReferenceException, before the try, so it
            // is not wrapped.
            return InnerCastAndCopyResult<T>(result, methodInfos.ReturnType);
        }
    }
}
