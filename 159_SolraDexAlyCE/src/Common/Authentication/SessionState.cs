namespace SolraDex.AlyCE.Common.Authentication
{
  /// <summary>
  /// <para>Stati possibili di una sessione</para>
  /// </summary>
  public enum SessionState
  {
    /// <summary>
    /// <para>Stata di base assunto dalla sessione dopo esser stata allocata</para>
    /// </summary>
    Active = 1,
    /// <summary>
    /// <para>Stato che indica che la sessione è da pulire al prossimo passaggio del cleanup</para>
    /// </summary>
    Dead = 2,
    /// <summary>
    /// <para>Sessione aperta: utente verificato e configurazioni caricate</para>
    /// </summary>
    Connected = 3,
    /// <summary>
    /// <para>Sessione non ancora aperta oppure chiusa</para>
    /// </summary>
    Stopped = 4
  }
}
