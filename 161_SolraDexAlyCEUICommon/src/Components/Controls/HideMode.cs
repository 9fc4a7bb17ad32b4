namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  public enum HideMode
  {
    /// <summary>
    /// Manual is the only mode meant for use; Auto is marked obsolete as not yet handled.
    /// </summary>
    Manual,

    /// <summary>
    /// Tale modalità non è stata ancora gestita
    /// </summary>
    [Obsolete("Tale modalità non è stata ancora gestita")]
    Auto
  }
}
