/*
 * Declares the integer codes 0 to 3 for DimensioneCentroCommercialeCO. GetName returns that same
 * class name as text, and GetDefault returns 0, which is the Non_Centro_Commerciale code.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class DimensioneCentroCommercialeCO {
        
        public const int Non_Centro_Commerciale = 0;
        
        public const int Grande = 1;
        
        public const int Media = 2;
        
        public const int Piccola = 3;
        
        public static string GetName() {
            return "DimensioneCentroCommercialeCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
