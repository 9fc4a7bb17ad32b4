/*
 * Form contract: a disposable container control with a binder service, whose Close call returns a
 * bool result.
 */
namespace SolraDex.AlyCE.UI.Common.Components
{
  using System;
  using SolraDex.AlyCE.UI.Common.Components.Controls;
  using SolraDex.AlyCE.UI.Common.Services;

  public interface IForm : IContainerControl, IControlEnumerable, IComponentEnumerable, IDisposable, IWithBinderService
  {
    bool Close();
  }
}
