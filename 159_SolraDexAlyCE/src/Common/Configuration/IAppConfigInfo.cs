using System;

namespace SolraDex.AlyCE.Common.Configuration
{
  /// <summary>
  /// Init prepares the configuration after creation. ConfigInfoId is the key under which it is
  /// looked up in a set.
  /// </summary>
  public interface IAppConfigInfo : Extension.IPluginExtension, IDisposable
  {
    /// <summary>
    /// Identificqativo del gruppo di oggetti che gestisce le varie impos
    /// </summary>
    string ConfigInfoId { get; }

    void Init();
  }
}
