using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Shared
{
  /// <summary>
  /// No explicit values are given. None is 0, and each later member takes the next number by its
  /// position.
  /// </summary>
  [DataContract]
  public enum EmbeddedEntityTypeEnum
  {
    [EnumMember] None,
    [EnumMember] BaseEntity,
    [EnumMember] OriginalValuesTrackingEntity,
    [EnumMember] BaseEntityLongOp,
    [EnumMember] LinkedEntity,
    [EnumMember] NotGenerated
  }

  /// <summary>
  /// No explicit values are given, so None is 0 and the rest follow declaration order.
  /// </summary>
  [DataContract]
  public enum EmbeddedManagerTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardManager,
    [EnumMember] SearchManager
  }

  /// <summary>
  /// No explicit values are given, so None is 0 and the rest follow declaration order.
  /// </summary>
  [DataContract]
  public enum EmbeddedDTOTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardDTO
  }

  /// <summary>
  /// No explicit values are given, so None is 0 and the rest follow declaration order.
  /// </summary>
  [DataContract]
  public enum EmbeddedControllerTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardController,
    [EnumMember] SearchController
  }

  /// <summary>
  /// No explicit values are given, so None is 0 and the rest follow declaration order.
  /// </summary>
  [DataContract]
	public enum EmbeddedBizTypeEnum
  {
    [EnumMember] None,
    [EnumMember] BizCRUDQ,
    [EnumMember] LongOperationBiz,
    [EnumMember] NotGenerated,
    [EnumMember] ReadOnly
  }
  
	/// <summary>
	/// No explicit values are given, so None is 0 and the rest follow declaration order.
	/// </summary>
	[DataContract]
	public enum EmbeddedDalTypeEnum
  {
    [EnumMember] None,
    [EnumMember] DataLayer,
    [EnumMember] LOPImplementation
  }

  /// <summary>
  /// Adds writing by property name to reading by property name.
  /// </summary>
  public interface IGetSetPropertyValue : IGetPropertyValue
  {
    void SetPropertyValue(string propertyName, object value);
  }

  /// <summary>
  /// Adds a description of the whole current entity to property reading and writing.
  /// </summary>
  public interface IGetSetDescrPropertyValue: IGetSetPropertyValue, IGetPropertyValue
  {
    string GetCurrentEntityDescription();
  }

  public interface IGetPropertyValue
  {
    object GetPropertyValue(string propertyName);
  }

}
