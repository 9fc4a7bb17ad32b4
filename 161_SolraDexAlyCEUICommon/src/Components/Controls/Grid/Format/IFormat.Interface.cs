namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format
{
  /// <summary>
  /// Interfaccia che supporta lo stile da applicare al messaggio, visualizzato 
  /// al passaggio del mouse su una cella del grid.
  /// </summary>
  public interface IFormat
  {
    /// <summary>
    /// Colore del font del messaggio in formato html
    /// </summary>
    string FontColor { get; }

    /// <summary>
    /// Colore di sfondo del messaggio in formato html RGB , es: #FFFFFF o html alpha ARGB , es:#44FFFFFF
    /// NB l'alpha deve essere abbastanza alto per risultare evidenti l'effetto
    /// </summary>
    string BackColor { get; }
  }
}
