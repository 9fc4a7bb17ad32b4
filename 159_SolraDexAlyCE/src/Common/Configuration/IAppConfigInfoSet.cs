/*
 * An enumerable, disposable set of application configurations, looked up by configuration id and
 * open to additions.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Common.Configuration
{
  public interface IAppConfigInfoSet : IEnumerable<IAppConfigInfo>, IDisposable
  {
    IAppConfigInfo GetConfiguration(string configInfoId);
    void AddConfiguration(IAppConfigInfo configInfo);
  }
}
