using System;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// StatoAttualeEventArgs
  /// </summary>
  public class StatoAttualeEventArgs : EventArgs
  {
    /// <summary>
    /// Inizializza StatoAttualeEventArgs 
    /// </summary>
    /// <param name="statoAttuale">IStatoAttualeInfo statoAttuale</param>
    public StatoAttualeEventArgs(IStatoAttualeInfo statoAttuale)
    {
      // Holds the state passed when the event is raised.
      StatoAttuale = statoAttuale;
    }

    /// <summary>
    /// Stato attuale
    /// </summary>
    public IStatoAttualeInfo StatoAttuale { get; set; }
  }

}
