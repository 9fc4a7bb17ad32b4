using System;

namespace SolraDex.AlyCE.Services.Common
{
    /// <summary>
    /// Single-bit flags, so kinds can be combined and tested with bitwise checks.
    /// </summary>
    [Flags]
    public enum RequestContext
    {
        None = 0,

        GetById = 1,

        Lookup = 1 << 1,

        Validate = 1 << 2,

        ValidateProperties = 1 << 3,

        /// <summary>
        /// The composite sets group the read kinds and then all read and write kinds; Other is in
        /// neither.
        /// </summary>
        ReadOnly = GetById | Lookup | Validate | ValidateProperties,

        Create = 1 << 4,

        Update = 1 << 5,

        Delete = 1 << 6,

        ReadWrite = ReadOnly | Create | Update | Delete,

        Other = 1 << 7
    }
}
