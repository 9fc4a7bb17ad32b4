/*
 * Holds the integer codes for the dismissed indicator, Attivo 0 and Dismesso 1, together with the
 * type's name and default code.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
    /// <summary>
    /// 
    /// Attivo = 0 
    /// Dismesso = 1
    /// 
    /// IndDismessoPD
    /// </summary>
    public class IndDismessoPD
    {
        //描述:Attivo = 0
        public const int Attivo = 0;//描述:Attivo = 0
        //描述:Dismesso = 1
        public const int Dismesso = 1;//描述:Dismesso = 1
        public static string GetName()
        {
            return "IndDismessoPD";
        }
        /// <summary>
        /// The default 0 equals the Attivo code.
        /// </summary>
        public static int? GetDefault()
        {
            return 0;
        }
    }
}
