using System;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// AvailableStateslEventArgs
  /// </summary>
  public class AvailableStatesEventArgs : EventArgs
  {
    /// <summary>
    /// Inizializza AvailableStatesEventArgs 
    /// </summary>
    /// <param name="availableStates">RangeValueCollection availableStates</param>
    public AvailableStatesEventArgs(RangeValueCollection availableStates)
    {
      // Carries the states that can be chosen.
      AvailableStates = availableStates;
    }
    /// <summary>
    /// Collection degli available State
    /// </summary>
    public RangeValueCollection AvailableStates { get; set; }
  }
}
