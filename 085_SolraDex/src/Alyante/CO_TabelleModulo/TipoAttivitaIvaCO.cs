/*
 * Declares the TipoAttivitaIvaCO codes 0 to 2. GetName returns the class name text, and GetDefault
 * returns 0, the SingolaAttivita code.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class TipoAttivitaIvaCO {
        
        public const int SingolaAttivita = 0;
        
        public const int MultiAttivitaPiuAziende = 1;
        
        public const int MultiAttivitaSingolaAzienda = 2;
        
        public static string GetName() {
            return "TipoAttivitaIvaCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
