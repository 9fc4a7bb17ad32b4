/*
 * Flags enum of toolbar buttons with one bit each, so Stampa | Esporta gives 3 and None is 0.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  [Flags]
  public enum ToolbarConfiguration
  {
    None = 0,
    Stampa = 1 << 0,
    Esporta = 1 << 1,
    Registra = 1 << 2,
    Annulla = 1 << 3,
    Elimina = 1 << 4,
    Nuovo = 1 << 5,
    Hypermedia = 1 << 6,
    Office = 1 << 7
  }
}
