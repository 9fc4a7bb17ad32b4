/*
 * Declares the TipoContabilitaAnaliticaCO codes: 0 is No, and 1 or 2 selects one of the two kinds
 * named below. GetDefault returns 0, so the default is No.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class TipoContabilitaAnaliticaCO {
        
        public const int No = 0;
        
        public const int ContabilitaAnaliticaPartitaDoppia = 1;
        
        public const int ContabilitaAnaliticaPartitaSemplice = 2;
        
        public static string GetName() {
            return "TipoContabilitaAnaliticaCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
