/*
 * Declares the two FlagSiNoCO codes, with No as 0 and Si as 1. GetDefault returns 0, so the
 * default is No.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class FlagSiNoCO {
        
        public const int No = 0;
        
        public const int Si = 1;
        
        public static string GetName() {
            return "FlagSiNoCO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
