/*
 * Declares the PlafondIvaCO codes 0 to 6: 0 is NoPlafond, and 1 to 6 name the individual cases.
 * GetName returns the class name, and GetDefault returns 0, which is NoPlafond.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class PlafondIvaCO {
        
        public const int NoPlafond = 0;
        
        public const int EsportazioniArt8 = 1;
        
        public const int AcquistiInterniArt8 = 2;
        
        public const int ImportazioniArt8 = 3;
        
        public const int AcquistiIntracomunitari = 4;
        
        public const int CessioniIntracomunitarie = 5;
        
        public const int CessioniArt8bis = 6;
        
        public static string GetName() {
            return "PlafondIvaCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
