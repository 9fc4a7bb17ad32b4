/*
 * Groups the integer codes 0 through 3 used as TipologiaContoRiclCI values, together with a fixed
 * name and a default code.
 */
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.Alyante.CI_TabelleModulo
{
  public class TipologiaContoRiclCI
  {
    public const int ContoOrdine = 0;
    public const int Patrimoniale = 1;
    public const int Economico = 2;
    public const int Nessuno = 3;

    public static string GetName()
    {
      return "TipologiaContoRiclCI";
    }
    /// <summary>
    /// The default 0 is the code of ContoOrdine; Nessuno is 3.
    /// </summary>
    public static int? GetDefault()
    {
      return 0;
    }
  }
}
