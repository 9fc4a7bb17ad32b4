/*
 * Groups the integer codes 0 through 10 used as TipologiaContoCI values as plain constants rather
 * than an enum, together with a fixed name and a default code.
 */
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.Alyante.CI_TabelleModulo
{
  public class TipologiaContoCI
  {
    public const int NessunaClassificazione = 0;
    public const int ContoCollegamento = 1;
    public const int ContoTransitorio = 2;
    public const int ContoCompetenza = 3;
    public const int ContoCosto = 4;
    public const int ContoLavProgetti = 5;
    public const int ContoMagImmobilizzi = 6;
    public const int ContoMarginiLordi = 7;
    public const int ContoMarginiNetti = 8;
    public const int ContoRisultato = 9;
    public const int AltroTipo = 10;

    /// <summary>
    /// Returns the type's own name as a literal string.
    /// </summary>
    public static string GetName()
    {
      return "TipologiaContoCI";
    }
    /// <summary>
    /// Returns 0, the code of NessunaClassificazione, as a nullable int.
    /// </summary>
    public static int? GetDefault()
    {
      return 0;
    }
  }
}
