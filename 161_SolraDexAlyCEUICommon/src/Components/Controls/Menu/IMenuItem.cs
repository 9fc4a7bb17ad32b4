/*
 * Disposable menu entry with a command and a direct Exec call.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
  using System;
  using System.Windows.Input;

  public interface IMenuItem : IItem, IDisposable
  {
    ICommand Command { get; }

    void Exec();
  }
}
