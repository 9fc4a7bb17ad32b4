/*
 * A named value, typed as object, that serves as an environment variable.
 */
using System;

namespace Ox.Framework.Sys.OxIO
{
    public interface IITCVarEnvironnement
    {
        string Name { get; }
        Object Value { get; }
    }
}
