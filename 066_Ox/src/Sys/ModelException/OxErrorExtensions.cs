// Written from the callers in this part (the original file is missing): the extension forms of
// the error helper.
using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.ModelException
{
    public static class OxErrorExtensions
    {
        public static IResult GetResultError(this IITCDefinitionError definitionError)
        {
            return OxErrorHelper.GetResultError(definitionError);
        }

        public static OxWrapException WrapExceptionToSerialize(this Exception error, bool includeInner)
        {
            return OxErrorHelper.WrapExceptionToSerialize(error, includeInner);
        }

        public static Exception FindInnerException(this Exception error)
        {
            return OxErrorHelper.FindInnerException(error);
        }
    }
}
