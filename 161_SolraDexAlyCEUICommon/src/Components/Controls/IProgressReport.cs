/*
 * Disposable progress sink that takes a percentage, optionally together with a code and arguments.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  public interface IProgressReport : IDisposable
  {
    void ReportProgress(int percentage);
    void ReportProgress(int percentage, long code, params string[] args);
  }
}
