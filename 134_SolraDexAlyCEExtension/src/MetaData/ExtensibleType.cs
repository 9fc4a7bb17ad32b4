/*
 * Kinds of extensible object, serialized by name. Values 0 to 4 are implicit and Manager is fixed
 * at 7, so 5 and 6 have no name.
 */
namespace SolraDex.AlyCE.Extension.MetaData
{
    using System.Runtime.Serialization;

    [DataContract]
    public enum ExtensibleType
    {
        [EnumMember]
        Session,

        [EnumMember]
        Entity,

        [EnumMember]
        Biz,

        [EnumMember]
        LongOperation,

        [EnumMember]
        QueryDescriptor,

        [EnumMember]
        Manager = 7,
    }
}
