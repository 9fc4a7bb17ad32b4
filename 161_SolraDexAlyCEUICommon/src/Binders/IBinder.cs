/*
 * A bindable can look up components by key and requery; a binder adds disposal, and Add returns an
 * IBinder so calls can be chained.
 */
namespace SolraDex.AlyCE.UI.Common.Binders
{
  using System;
  using SolraDex.AlyCE.UI.Common.Binders.Configs;
  using SolraDex.AlyCE.UI.Common.Components;

  public interface IBindable
  {
    void RequerySuggested();
    BaseComponent GetComponent(string key);
  }

  public interface IBinder : IBindable, IDisposable
  {
    IBinder Add(BaseComponent component, BaseBindingConfig config);
  }
}
