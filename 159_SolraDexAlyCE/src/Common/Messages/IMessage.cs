/*
 * A message with level, numeric code, description, timestamp and help link, which is also an
 * IEntityValidationInfo.
 */
using System;

namespace SolraDex.AlyCE.Common.Messages
{
  public interface IMessage : SolraDex.AlyCE.Shared.Validation.IEntityValidationInfo
  {
    MessageLevel Level { get;}
    Int64 Code { get; }
    string Description { get; }
    DateTime ObjectDateTime { get; }
    string HelpLink { get; }
  }
}
