/*
 * Data-contract enumerations classifying generated parts of the model (entities, managers, DTOs,
 * controllers, business and data-access components), plus small interfaces for reading and writing
 * property values by name. In each enum None is 0 and therefore the default; later members mix
 * implicit numbers, aliases and explicit values, and the interfaces build on IGetPropertyValue.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Shared
{
  [DataContract]
  public enum EmbeddedEntityTypeEnum
  {
    /// <summary>
    /// None through NotGenerated take implicit values 0 to 5 and the explicit values start at 6, so
    /// inserting a member before NotGenerated would collide with Automated.
    /// </summary>
    [EnumMember] None,
    [EnumMember] BaseEntity,
    [EnumMember] OriginalValuesTrackingEntity,
    [EnumMember] BaseEntityLongOp,
    [EnumMember] LinkedEntity,
    [EnumMember] NotGenerated,
    [EnumMember] Tracking = OriginalValuesTrackingEntity,
    [EnumMember] LongOperation = BaseEntityLongOp,
    [EnumMember] Linked = LinkedEntity,
    [EnumMember] Automated = 6,
    [EnumMember] Collection = 7,
    [EnumMember] ComplextType = 8,
    [EnumMember] ComplextTypeChild = 9,
    [EnumMember] ComplextTypeParent = 10,
    [EnumMember] Fake = 11,
    [EnumMember] Generic = 12,
    [EnumMember] Soft = 13,
    [EnumMember] StaticData = 14,
    [EnumMember] Transaction = 15,
    [EnumMember] User = 16
  }

  [DataContract]
  public enum EmbeddedManagerTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardManager,
    [EnumMember] SearchManager,
    [EnumMember] EditManager = 3
  }

  [DataContract]
  public enum EmbeddedDTOTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardDTO,
    [EnumMember] Complex = 2,
    [EnumMember] Lookup = 3,
    [EnumMember] NonGeneratedDTO = 4,
    [EnumMember] ValueObject = 5
  }

  [DataContract]
  public enum EmbeddedControllerTypeEnum
  {
    [EnumMember] None,
    [EnumMember] StandardController,
    [EnumMember] SearchController,
    [EnumMember] Search = SearchController,
    [EnumMember] Metadata = 3,
    [EnumMember] NotAdjunct = 4
  }

  [DataContract]
	public enum EmbeddedBizTypeEnum
  {
    [EnumMember] None,
    /// <summary>
    /// BizCRUDQ to ReadOnly are implicitly 1 to 4; Custom starts the explicit run at 5.
    /// </summary>
    [EnumMember] BizCRUDQ,
    [EnumMember] LongOperationBiz,
    [EnumMember] NotGenerated,
    [EnumMember] ReadOnly,
    [EnumMember] Standard = BizCRUDQ,
    [EnumMember] LongOperation = LongOperationBiz,
    [EnumMember] ReadOnlyBiz = ReadOnly,
    [EnumMember] Custom = 5,
    [EnumMember] MultiSet = 6,
    [EnumMember] NotDBMapped = 7,
    [EnumMember] ShardingEnabled = 8,
    [EnumMember] ShardingEnabledNotDBMapped = 9
  }
  
	[DataContract]
	public enum EmbeddedDalTypeEnum
  {
    [EnumMember] None,
    [EnumMember] DataLayer,
    [EnumMember] LOPImplementation,
    [EnumMember] Standard = DataLayer,
    [EnumMember] LongOperation = LOPImplementation,
    [EnumMember] Default = DataLayer,
    /// <summary>
    /// Value 3 is unused: DataLayer and LOPImplementation are 1 and 2, and ReadOnly jumps to 4.
    /// </summary>
    [EnumMember] ReadOnly = 4,
    [EnumMember] MultiSet = 5,
    [EnumMember] NotDBMapped = 6
  }

  public interface IGetSetPropertyValue : IGetPropertyValue
  {
    void SetPropertyValue(string propertyName, object value);
  }

  /// <summary>
  /// Adds a description of the current entity to by-name get and set.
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
