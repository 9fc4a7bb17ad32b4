/*
 * Revocable item with a nullable, settable id and a read-only revoke type.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  using System;
  using SolraDex.AlyCE.DomainModel;

  public interface IWithRevoke
  {
    long? ItemId { get; set; }
    RevokeType Type { get; }
  }
}
