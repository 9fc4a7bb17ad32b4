/*
 * A disposable client session exposing the user's account and configuration, and the application
 * configuration set.
 */
using System;

namespace SolraDex.AlyCE.Common.Authentication
{
  public interface IClientSession : IDisposable
  {
    IUserAccount UserAccount { get; }
    IUserConfiguration UserConfiguration { get; }
    Configuration.IAppConfigInfoSet ApplicationConfiguration { get; }
  }
}
