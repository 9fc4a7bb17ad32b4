using System;

namespace SolraDex.AlyCE.Common.Authentication
{
  /// <summary>
  /// A user group, identified both by a numeric Id and an alphanumeric Code.
  /// </summary>
  public interface IApplicationGroup
  {
    /// <summary>
    /// Codice numerico del gruppo.
    /// </summary>
    Int32 Id { get; }
    /// <summary>
    /// Codice alfanumerico del gruppo.
    /// </summary>
    string Code { get; }

    /// <summary>
    /// Descrizione del gruppo.
    /// </summary>
    string Description { get; }
  }
}
