namespace SolraDex.AlyCE.UI.Common.Components
{
  /// <summary>
  /// Enumerativo per gestire le dimensioni delle immagini
  /// </summary>
  public enum ImageDimension
  {
    /// <summary>
    /// immagine piccola
    /// </summary>
    Small,
    /// <summary>
    /// immagine normale
    /// </summary>
    Normal,
    /// <summary>
    /// immagine grande
    /// </summary>
    Big,
    Large,
    Height
  }
}
