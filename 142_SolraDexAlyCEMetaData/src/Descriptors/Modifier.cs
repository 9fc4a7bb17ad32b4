using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  /// <summary>
  /// Values are fixed explicitly because they are serialized; renumbering them would break stored
  /// data.
  /// </summary>
  [DataContract]
  public enum Modifier {
    [EnumMember]
    Public = 0,

    [EnumMember]
    Internal = 1,

    [EnumMember]
    ProtectedInternal = 2,

    [EnumMember]
    Protected = 3,

    [EnumMember]
    Private = 4,
    [EnumMember]
    None = 5,

    // The Visual Basic names of the same levels, and the plain read-write accessor.
    Friend = Internal,
    ProtectedFriend = ProtectedInternal,
    ReadWrite = Public
  }
}
