using System.Runtime.Serialization;


namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Not a data contract, unlike the two enums below, so it is not meant to be serialized with
    /// them.
    /// </summary>
    public enum DescriptorType
    {
        Full = 0,
        Generator = 1,
        Client = 2,
    }

    /// <summary>
    /// The explicit numeric values are what gets stored. Renumbering a member would change the
    /// meaning of values already saved.
    /// </summary>
    [DataContract]
    public enum HierarchyType
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        TPH = 1,

        [EnumMember]
        TPT = 2,

        // The names the project generator (145) uses: one table for the whole hierarchy, or a
        // table per type.
        TablePerHierarchy = TPH,
        Horizontal = TPH,
        TablePerType = TPT,
        TablePerClass = TPT,
        Vertical = TPT,
        Table = TPT,

        // The names the descriptor editor (130) uses: an entity outside any hierarchy, which can
        // be the base of derived entities, and the root of a table-per-hierarchy family.
        Base = None,
        Derived = None,
        WithFather = TPH,
    }

    /// <summary>
    /// Only the members marked EnumMember serialize. A numeric value outside these members fails on
    /// serialization.
    /// </summary>
    [DataContract]
    public enum FieldStoreType
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        Identity = 1,

        /// <summary>
        /// A value the database computes.
        /// </summary>
        [EnumMember]
        Calculated = 2,

        // The names the data layer and the tools use: the identity column is the row's pointer.
        Pointer = Identity,
        Null = None,
    }
}
