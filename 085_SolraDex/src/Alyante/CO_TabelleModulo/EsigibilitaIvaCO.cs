/*
 * Declares the four EsigibilitaIvaCO codes 0 to 3. GetName returns the class name, and GetDefault
 * returns 0, the Immediata code.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class EsigibilitaIvaCO {
        
        public const int Immediata = 0;
        
        public const int DifferitaEntiPubblici = 1;
        
        public const int DifferitaAltreSocieta = 2;
        
        public const int EntiPubbliciArt17ter = 3;
        
        public static string GetName() {
            return "EsigibilitaIvaCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
