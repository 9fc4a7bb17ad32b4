using System;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// ActualState EventArgs
  /// </summary>
  public class ActualStateEventArgs : EventArgs
  {
    /// <summary>
    /// Inizializza ActualStateEventArgs
    /// </summary>
    /// <param name="state"></param>
    public ActualStateEventArgs(RangeValueItem state)
    {
      // Carries the current state as a single range value.
      ActualState = state;
    }
    /// <summary>
    /// Attual state
    /// </summary>
    public RangeValueItem ActualState { get; set; }
  }
}
