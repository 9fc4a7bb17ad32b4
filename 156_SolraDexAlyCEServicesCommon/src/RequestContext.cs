using System;

namespace SolraDex.AlyCE.Services.Common
{
    /// <summary>
    /// Single-bit flags, so kinds can be combined and tested with bitwise checks.
    /// </summary>
    [Flags]
    public enum RequestContext : long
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

        Other = 1 << 7,

        // The request kinds of the controllers and managers built on this framework; each is its own
        // bit, so each can stand as its own case and be combined in Capabilities. Get and Detail (read
        // one resource), List (the list of a search) and Insert (create) are the names under which
        // controllers and managers name the routes above, so they carry the same bits; so does Active
        // (read one active resource), so that a controller that offers it registers the GetById route.
        Search = 1L << 8,

        Read = 1L << 9,

        Get = GetById,

        Detail = GetById,

        Details = 1L << 12,

        List = Search,

        Item = 1L << 14,

        Keys = 1L << 15,

        Insert = Create,

        Add = 1L << 17,

        Post = 1L << 18,

        Patch = 1L << 19,

        Additional = 1L << 20,

        ForceId = 1L << 21,

        CreateBusinessContext = 1L << 22,

        BIZ = 1L << 23,

        READ = 1L << 24,

        VALIDATE_PROPERTIES = 1L << 25,

        EditBiz = 1L << 26,

        ReadBiz = 1L << 27,

        ListGrid = 1L << 28,

        ListGridConfigurationGrid = 1L << 29,

        DirectAccess = 1L << 30,

        LoadCollection = 1L << 31,

        LoadCollectionPage = 1L << 32,

        LoadGogoIndexedValue = 1L << 33,

        Coll_LoadCollection = 1L << 34,

        Coll_LoadCollectionPage = 1L << 35,

        Link_LoadGogoIndexedValues = 1L << 36,

        Detail_Collect = 1L << 37,

        Inferiti = 1L << 38,

        Active = GetById,

        Deleted = 1L << 40,

        Template = 1L << 41,

        Report = 1L << 42,

        Actions = 1L << 43,

        HasHypermedia = 1L << 44,

        /// <summary>
        /// Every kind: the default Capabilities of a controller.
        /// </summary>
        All = ~0L
    }
}
